''' <summary>
''' Dialog that edits the start weekday, start time and arena of each session and heat. Sessions run
''' 1 to M3b.Comp.TotNumSessions and heats 1 to M3b.Comp.OssNumHeats(s); index 0 is never used. The
''' control arrays are sized by MaxUsedHeats, so slots above a session's own heat count stay
''' Nothing.
''' </summary>
Public Class frm_TimeArena
    '#######################################################################################
    '#######################################################################################
    '                           MEMBER VARIABLES
    '#######################################################################################
    '#######################################################################################
    Private UseArena As Boolean
    '
    'These variables are the default font sizes.
    Private DefaultFontSessionLabels As Integer = 18
    Private DefaultFontHeatLabels As Integer = 12
    Private DefaultFontInfoText As Integer = 10   '17Oct11 Was 18. Change because Arenas and other text was cut off.
    '
    'These variables point to the label, textbox and picturebox items on the form.

    Private lbl_DefaultWeekday As Label
    Private lbl_DefaultStartTime As Label
    Private lbl_DefaultArena As Label
    Private tbox_DefaultWeekday As TextBox
    Private dtp_DefaultStartTime As DateTimePicker
    Private tbox_DefaultArena As TextBox
    Private lbl_LeftSideStartTimeLabel() As Label
    Private lbl_LeftSideArenaLabel() As Label

    Private lbl_Session() As Label '
    Private lbl_Heat(,) As Label
    Private tbox_StartWeekDay(,) As TextBox
    Private dtp_StartDateTime(,) As DateTimePicker
    Private tbox_Arena(,) As TextBox
    Private chbox_UseArena As CheckBox
    Private btn_SaveAndClose As Button
    Private btn_Cancel As Button
    '
    'These variables hold programming constants used thru-out these procedures.
    Private MyFontFamily As String = "Microsoft Sans Serif"
    Private ThisPcShortTimePattern As String
    ''' <summary>
    ''' This stays True until Load has created and placed every control, because Paint reads control
    ''' positions. It is also raised while the arena option redoes the layout.
    ''' </summary>
    Private DoNotPaint As Boolean = True

    'These variables hold data passed in by the Calling program.
    Private wrk_DefaultStartWeekday(0) As String
    Private wrk_DefaultStartTime(0) As DateTime
    Private wrk_DefaultArena(0) As String
    Private wrk_HeatStartWeekday(,) As String
    Private wrk_HeatStartTime(,) As DateTime
    Private wrk_HeatArena(,) As String

    ''' <summary>
    ''' One flag is shared by the default picker and every heat picker. It marks that a handler is
    ''' writing the rounded value back itself, so the ValueChanged raised by that write does not
    ''' round again.
    ''' </summary>
    Private navigatingDateTimePicker As Boolean = False
    Private mPrevDate As DateTime
    ''' <summary>
    ''' Previous value of each heat picker, indexed like the pickers. Rounding compares against it
    ''' to tell a step up from a step down.
    ''' </summary>
    Private mPrevDate2(,) As DateTime

    ''' <summary>
    ''' Once a field's Yes/No prompt has been answered, it is not shown again while this dialog is
    ''' open.
    ''' </summary>
    Private MsgShownUpdateWeekday As Boolean = False
    Private MsgShownUpdateStartTime As Boolean = False
    Private MsgShownUpdateArena As Boolean = False
    Private GloballyUpdateWeekday As Boolean
    Private GloballyUpdateStartTime As Boolean
    Private GloballyUpdateArena As Boolean
    ''' <summary>
    ''' For each heat, True while that heat's value equals the default, meaning a default change is
    ''' copied into it. Slots beyond a session's heat count stay False.
    ''' </summary>
    Private GloballyUpdateThisWeekday(,) As Boolean
    Private GloballyUpdateThisStartTime(,) As Boolean
    Private GloballyUpdateThisArena(,) As Boolean
    ''' <summary>
    ''' True while a default handler copies the default into the heats. The heat handlers exit on
    ''' it. Otherwise, before any prompt, the first copied heat would clear the global flag, the
    ''' rest of the loop would fall back to the per-heat flags, and every heat would write its own
    ''' dump.
    ''' </summary>
    Private GlobalUpdateInProgress As Boolean = False

    Private PrevActionType As String   'Holds prev ActionType used when DumpSnapShotFormInfo() is called. Used to avoid duplicate Dump calls.
    ''' <summary>
    ''' Every control handler exits while this is True. PopulateControls sets Text and Value, which
    ''' would otherwise raise prompts, cascades and dumps.
    ''' </summary>
    Private ThisFormIsLoading As Boolean = True   'This is set to FALSE at the end of the Form itself gets initialized.
    '
    '#######################################################################################
    '#######################################################################################
    '                           SUBS
    '#######################################################################################
    '#######################################################################################
    '
    'Pass variables in lieu of composition data.
    Public Sub New( _
         ByVal new_DefaultStartWeekday() As String, _
         ByVal new_DefaultStartTime() As DateTime, _
         ByVal new_DefaultArena() As String, _
         ByVal new_HeatStartWeekday(,) As String, _
         ByVal new_HeatStartTime(,) As DateTime, _
         ByVal new_HeatArena(,) As String)
        '
        InitializeComponent()
        ' Arrays are reference types, so these fields point at the caller's own arrays, and the
        ' writes in Save & Close are what the caller sees. Cancel leaves them untouched. The
        ' default arrays need element 0, and the heat arrays must cover every session and heat in
        ' M3b.Comp.
        wrk_DefaultStartWeekday = new_DefaultStartWeekday
        wrk_DefaultStartTime = new_DefaultStartTime
        wrk_DefaultArena = new_DefaultArena
        wrk_HeatStartWeekday = new_HeatStartWeekday
        wrk_HeatStartTime = new_HeatStartTime
        wrk_HeatArena = new_HeatArena

    End Sub 'End New
    '#######################################################################################

    Private Sub frm_TimeArena_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim h As Integer
        Dim s As Integer

        'We need to determine if the arena is being used or not.
        UseArena = False
        ' Arena mode starts on if any heat has a non-empty arena, and off when all are empty.
        For s = 1 To M3b.Comp.TotNumSessions Step 1
            For h = 1 To M3b.Comp.OssNumHeats(s) Step 1
                If wrk_HeatArena(s, h) <> "" Then
                    UseArena = True
                End If
            Next h
        Next s
        'Configure this Form. Set the Text, BorderStyle, etc.
        ConfigureMe()
        'Create all the Control items (labels, txetchaoes, pictureboxes).
        'Set/save any initial values.
        'THIS CAN ONLY BE DONE ONCE. In this sub you cannot tell what the dimesions are of the Controls
        'until you actually put these Controls on the Form. I suppose you could (if you wanted) put all the 
        'Controls on the form, make them invisible and then get the Dimensions and save it off, and set the values.
        CreateControls()
        '
        If UseArena Then
            ' This runs after CreateControls, since the checkbox does not exist before it. The
            ' CheckedChanged it raises sets DoNotPaint and returns at once while loading, and
            ' DoNotPaint is cleared again below.
            chbox_UseArena.Checked = True
        End If
        '
        PopulateControls()
        ' This must follow PopulateControls, because it compares the loaded heat values with the
        ' loaded defaults to decide which heats follow the default.
        SomeConfiguration()
        'Relocate all the controls on the Width, based on Hheight and Width of the Client area.
        PositionControls()
        '
        DoNotPaint = False
        ' Both flags are cleared only after every control is filled and placed. The refresh below
        ' draws the outlines that Paint skipped until now.
        ThisFormIsLoading = False
        'DEBUG
        DumpSnapShotFormInfo("StartUp")
        Me.Refresh()

    End Sub
    '#######################################################################################
    Private Sub SomeConfiguration()

        ' A Globally flag is True only when every heat equals the default, and then a default
        ' change is copied everywhere without asking. One differing heat makes it False, so the
        ' first default change shows the prompt.
        ReDim GloballyUpdateThisWeekday(M3b.Comp.TotNumSessions, M3b.Comp.MaxUsedHeats)
        GloballyUpdateWeekday = True
        For s = 1 To M3b.Comp.TotNumSessions Step 1
            For h = 1 To M3b.Comp.OssNumHeats(s) Step 1
                If tbox_StartWeekDay(s, h).Text <> tbox_DefaultWeekday.Text Then
                    GloballyUpdateWeekday = False
                    GloballyUpdateThisWeekday(s, h) = False
                Else
                    GloballyUpdateThisWeekday(s, h) = True
                End If
            Next h
        Next s

        ReDim GloballyUpdateThisStartTime(M3b.Comp.TotNumSessions, M3b.Comp.MaxUsedHeats)
        GloballyUpdateStartTime = True
        For s = 1 To M3b.Comp.TotNumSessions Step 1
            For h = 1 To M3b.Comp.OssNumHeats(s) Step 1
                If dtp_StartDateTime(s, h).Value <> dtp_DefaultStartTime.Value Then
                    GloballyUpdateStartTime = False
                    GloballyUpdateThisStartTime(s, h) = False
                Else
                    GloballyUpdateThisStartTime(s, h) = True
                End If
            Next h
        Next s

        ReDim GloballyUpdateThisArena(M3b.Comp.TotNumSessions, M3b.Comp.MaxUsedHeats)
        GloballyUpdateArena = True
        For s = 1 To M3b.Comp.TotNumSessions Step 1
            For h = 1 To M3b.Comp.OssNumHeats(s) Step 1
                If tbox_Arena(s, h).Text <> tbox_DefaultArena.Text Then
                    GloballyUpdateArena = False
                    GloballyUpdateThisArena(s, h) = False
                Else
                    GloballyUpdateThisArena(s, h) = True
                End If
            Next h
        Next s

    End Sub
    '#######################################################################################
    Private Sub ConfigureMe()

        Me.Text = "Start Time and Arena"   'This text will appear on the Window Header title bar.
        '
        'Set AutoScroll for this form.
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.MinimizeBox = False   '<-- If set to False, minimize ICON disappears.
        Me.MaximizeBox = False   '<-- If set to False, maximize ICON disappears

    End Sub
    '#######################################################################################

    Private Sub CreateControls()
        'This sub creates all the Items required to do the display.
        'The following variables are working variables that hold the Height and Width of the Items used
        'to do the X, Ypositioning.
        'Note: We'll change these in the Position control.
        Dim s As Integer
        Dim h As Integer
        Dim wrk_X As Integer
        Dim wrk_Y As Integer

        Const DefaultWidth As Integer = 150
        Dim wrk_LeftSideHeight As Integer
        Const wrk_DefaultHeight As Integer = 50

        ' Fixed 24-hour pattern, whatever the PC's regional settings; the heat pickers copy it.
        ThisPcShortTimePattern = "HH:mm"

        Me.lbl_Heading.Text = "Configure Heat - Start Time and Arena"
        Me.lbl_Heading.Font = New System.Drawing.Font(MyFontFamily, 26, FontStyle.Bold Or FontStyle.Italic)

        'REDIM ARRAYS to hold the controls
        'ARRAY 0 IS NOT USED, starts at at 1.
        ReDim lbl_LeftSideStartTimeLabel(M3b.Comp.MaxUsedHeats)
        ReDim lbl_LeftSideArenaLabel(M3b.Comp.MaxUsedHeats)

        '
        'Create and add both buttons to the Form.
        btn_SaveAndClose = New Button()
        btn_SaveAndClose.Height = wrk_DefaultHeight
        ' The doubled ampersand shows one literal "&" instead of marking an access key.
        btn_SaveAndClose.Text = "Save && Close"
        btn_SaveAndClose.Font = New System.Drawing.Font(MyFontFamily, 14, FontStyle.Bold)
        AddHandler btn_SaveAndClose.Click, AddressOf hdlr_btn_SaveAndClose_Click
        Me.Controls.Add(btn_SaveAndClose)
        btn_SaveAndClose.Width = 170
        '
        btn_Cancel = New Button()
        btn_Cancel.Height = wrk_DefaultHeight
        btn_Cancel.Text = "Cancel"
        btn_Cancel.Font = New System.Drawing.Font(MyFontFamily, 14, FontStyle.Bold)
        AddHandler btn_Cancel.Click, AddressOf hdlr_btn_Cancel_Click
        Me.Controls.Add(btn_Cancel)
        btn_Cancel.Width = 100
        '
        For h = 1 To M3b.Comp.MaxUsedHeats Step 1
            lbl_LeftSideStartTimeLabel(h) = New Label()
            lbl_LeftSideStartTimeLabel(h).Font = New System.Drawing.Font(MyFontFamily, DefaultFontInfoText, FontStyle.Bold Or FontStyle.Italic)
            lbl_LeftSideStartTimeLabel(h).Text = "Start time:"
            lbl_LeftSideStartTimeLabel(h).AutoSize = True
            Me.Controls.Add(lbl_LeftSideStartTimeLabel(h))
            '
            lbl_LeftSideArenaLabel(h) = New Label()
            lbl_LeftSideArenaLabel(h).Font = New System.Drawing.Font(MyFontFamily, DefaultFontInfoText, FontStyle.Bold Or FontStyle.Italic)
            lbl_LeftSideArenaLabel(h).Text = "Arena:"
            lbl_LeftSideArenaLabel(h).AutoSize = True
            Me.Controls.Add(lbl_LeftSideArenaLabel(h))
        Next h

        lbl_DefaultWeekday = New Label()
        lbl_DefaultWeekday.Font = New System.Drawing.Font(MyFontFamily, 10, FontStyle.Bold Or FontStyle.Italic)
        lbl_DefaultWeekday.Text = "Default Weekday"
        lbl_DefaultWeekday.AutoSize = True
        Me.Controls.Add(lbl_DefaultWeekday)

        tbox_DefaultWeekday = New TextBox()
        ' This is only a placeholder. The heat boxes below copy it, and PopulateControls
        ' overwrites both with the passed-in values.
        tbox_DefaultWeekday.Text = "Wednesday"
        tbox_DefaultWeekday.Font = New System.Drawing.Font(MyFontFamily, DefaultFontInfoText, FontStyle.Bold)
        tbox_DefaultWeekday.Width = 95
        AddHandler tbox_DefaultWeekday.TextChanged, AddressOf hdlr_tbox_DefaultWeekday_TextChanged
        Me.Controls.Add(tbox_DefaultWeekday)

        lbl_DefaultStartTime = New Label()
        lbl_DefaultStartTime.Font = New System.Drawing.Font(MyFontFamily, 10, FontStyle.Bold Or FontStyle.Italic)
        lbl_DefaultStartTime.Text = "Default Start Time"
        lbl_DefaultStartTime.AutoSize = True
        Me.Controls.Add(lbl_DefaultStartTime)

        dtp_DefaultStartTime = New DateTimePicker()
        dtp_DefaultStartTime.Format = DateTimePickerFormat.Custom
        dtp_DefaultStartTime.CustomFormat = Me.ThisPcShortTimePattern
        dtp_DefaultStartTime.Font = New System.Drawing.Font(dtp_DefaultStartTime.Font.FontFamily, DefaultFontInfoText, FontStyle.Bold)
        dtp_DefaultStartTime.Width = 85
        dtp_DefaultStartTime.ShowUpDown = True
        ' A wide range, so any date part in the passed-in times is accepted. The heat pickers copy
        ' these limits.
        dtp_DefaultStartTime.MinDate = DateTime.Now.AddYears(-200)
        dtp_DefaultStartTime.MaxDate = DateTime.Now.AddYears(+100)
        AddHandler dtp_DefaultStartTime.ValueChanged, AddressOf hdlr_dtp_DefaultStartTime_ValueChanged
        Me.Controls.Add(dtp_DefaultStartTime)

        lbl_DefaultArena = New Label()
        lbl_DefaultArena.Font = New System.Drawing.Font(MyFontFamily, 10, FontStyle.Bold Or FontStyle.Italic)
        lbl_DefaultArena.Text = "Default Arena"
        lbl_DefaultArena.AutoSize = True
        Me.Controls.Add(lbl_DefaultArena)

        tbox_DefaultArena = New TextBox()
        tbox_DefaultArena.Font = New System.Drawing.Font(MyFontFamily, DefaultFontInfoText, FontStyle.Bold)
        AddHandler tbox_DefaultArena.TextChanged, AddressOf hdlr_tbox_DefaultArena_TextChanged
        Me.Controls.Add(tbox_DefaultArena)

        chbox_UseArena = New CheckBox()
        chbox_UseArena.Text = "Use Arena"
        chbox_UseArena.Font = New System.Drawing.Font(MyFontFamily, DefaultFontInfoText, FontStyle.Bold)
        AddHandler chbox_UseArena.CheckedChanged, AddressOf hdlr_chbox_UseArena_CheckedChanged
        Me.Controls.Add(chbox_UseArena)

        ReDim lbl_Session(M3b.Comp.TotNumSessions)
        ReDim lbl_Heat(M3b.Comp.TotNumSessions, M3b.Comp.MaxUsedHeats)
        ReDim tbox_StartWeekDay(M3b.Comp.TotNumSessions, M3b.Comp.MaxUsedHeats)
        ReDim dtp_StartDateTime(M3b.Comp.TotNumSessions, M3b.Comp.MaxUsedHeats)
        ReDim tbox_Arena(M3b.Comp.TotNumSessions, M3b.Comp.MaxUsedHeats)
        '
        For s = 1 To M3b.Comp.TotNumSessions Step 1
            '
            wrk_Y += 150
            wrk_LeftSideHeight = 100
            '
            lbl_Session(s) = New Label()
            lbl_Session(s).Font = New System.Drawing.Font(MyFontFamily, DefaultFontSessionLabels, FontStyle.Bold Or FontStyle.Italic)
            lbl_Session(s).AutoSize = True
            Me.Controls.Add(lbl_Session(s))
            '
            For h = 1 To M3b.Comp.OssNumHeats(s) Step 1
                wrk_LeftSideHeight += 50
                lbl_Heat(s, h) = New Label
                lbl_Heat(s, h).Font = New System.Drawing.Font(MyFontFamily, DefaultFontHeatLabels, FontStyle.Bold Or FontStyle.Italic)
                lbl_Heat(s, h).AutoSize = True
                lbl_Heat(s, h).ForeColor = Color.Blue
                Me.Controls.Add(lbl_Heat(s, h))

                wrk_LeftSideHeight += 20
                tbox_StartWeekDay(s, h) = New TextBox()
                ' The name "s.h" is the only link from an event back to its array slot. The heat
                ' handlers split it on "." and CInt both parts, so it must stay digits, a dot,
                ' digits. The three control kinds share names but live in separate arrays.
                tbox_StartWeekDay(s, h).Name = s & "." & h
                tbox_StartWeekDay(s, h).Text = tbox_DefaultWeekday.Text
                tbox_StartWeekDay(s, h).Font = tbox_DefaultWeekday.Font
                tbox_StartWeekDay(s, h).Width = tbox_DefaultWeekday.Width
                AddHandler tbox_StartWeekDay(s, h).TextChanged, AddressOf hdlr_tbox_StartWeekDay_TextChanged
                Me.Controls.Add(tbox_StartWeekDay(s, h))

                dtp_StartDateTime(s, h) = New DateTimePicker()
                dtp_StartDateTime(s, h).Name = s & "." & h
                dtp_StartDateTime(s, h).Format = dtp_DefaultStartTime.Format
                dtp_StartDateTime(s, h).CustomFormat = dtp_DefaultStartTime.CustomFormat
                dtp_StartDateTime(s, h).Font = dtp_DefaultStartTime.Font
                dtp_StartDateTime(s, h).ShowUpDown = dtp_DefaultStartTime.ShowUpDown
                dtp_StartDateTime(s, h).MinDate = dtp_DefaultStartTime.MinDate
                dtp_StartDateTime(s, h).MaxDate = dtp_DefaultStartTime.MaxDate
                AddHandler dtp_StartDateTime(s, h).ValueChanged, AddressOf hdlr_dtp_StartDateTime_ValueChanged
                Me.Controls.Add(dtp_StartDateTime(s, h))

                wrk_LeftSideHeight += 25
                tbox_Arena(s, h) = New TextBox()
                tbox_Arena(s, h).Name = s & "." & h
                ' The default arena box is still empty here, so every heat arena starts empty.
                tbox_Arena(s, h).Text = tbox_DefaultArena.Text
                tbox_Arena(s, h).Font = tbox_DefaultArena.Font
                AddHandler tbox_Arena(s, h).TextChanged, AddressOf hdlr_tbox_Arena_TextChanged
                Me.Controls.Add(tbox_Arena(s, h))

            Next h
        Next s ' go to the next session.

    End Sub 'END SUB
    '#######################################################################################
    Private Sub PopulateControls()

        Dim s As Integer
        Dim h As Integer
        'Populate the Data
        'SEE PROGRAM xDateTimeCtrlDemo.sln and file Form1.vb for a GOOD LOGIC EXAMPLE of how to set a DateTimePicker value.
        tbox_DefaultWeekday.Text = Me.wrk_DefaultStartWeekday(0)
        ' These assignments raise the default handlers, which return at once because the form is
        ' still loading.
        dtp_DefaultStartTime.Value = Me.wrk_DefaultStartTime(0)
        tbox_DefaultArena.Text = Me.wrk_DefaultArena(0)

        ' Starting point for the default picker's up/down test.
        mPrevDate = dtp_DefaultStartTime.Value
        ReDim mPrevDate2(M3b.Comp.TotNumSessions, M3b.Comp.MaxUsedHeats)
        For s = 1 To M3b.Comp.TotNumSessions Step 1
            For h = 1 To M3b.Comp.OssNumHeats(s) Step 1
                mPrevDate2(s, h) = wrk_HeatStartTime(s, h)
            Next h
        Next s
        '
        For s = 1 To M3b.Comp.TotNumSessions Step 1
            'Set the Session label.
            lbl_Session(s).Text = M3b.Comp.SessionDesc(s, False, False)
            '
            For h = 1 To M3b.Comp.OssNumHeats(s) Step 1
                '
                lbl_Heat(s, h).Text = M3b.Comp.HeatDesc(s, h, M3b.Comp.OssNumHeats(s), True, False, False, False)
                tbox_StartWeekDay(s, h).Text = wrk_HeatStartWeekday(s, h)
                dtp_StartDateTime(s, h).Value = wrk_HeatStartTime(s, h)
                ' With no arena in any heat, the heat arena boxes keep the empty text they were
                ' created with.
                If UseArena Then
                    tbox_Arena(s, h).Text = Me.wrk_HeatArena(s, h)
                End If
            Next h
        Next s ' go to the next session.
    End Sub 'END SUB
    '#######################################################################################

    Private Sub PositionControls()
        Dim s As Integer
        Dim h As Integer
        Dim wrk_X As Integer
        Dim wrk_Y As Integer
        Dim wrk_FormBottom As Integer
        Dim wrk_FormRight As Integer
        Dim wrk_LeftSideHeight As Integer
        Dim wrk_LeftSideWidth As Integer

        Const DefaultWidth As Integer = 150
        Const wrk_DefaultHeight As Integer = 50
        Dim wrk_VerticalSpaceAfterTitle As Integer = 25
        Dim wrk_TitleDefaultStartTimeX As Integer = 125
        Dim wrk_StartWeekDayToStartTimeWidth As Integer = 5
        Dim wrk_StartTimeBandwidth As Integer = 50
        Dim wrk_StartDayBandwidth As Integer = 25
        Dim wrk_VerticalPositionHeading As Integer = 25
        Dim wrk_VerticalSpaceHeadingToDefaultValues As Integer = 30
        Dim wrk_VerticalSpaceDefaultValuesToSession As Integer = 25
        Dim wrk_VerticalSpaceSessionToAllHeats As Integer = 20
        Dim wrk_VerticalSpaceHeatToHeat As Integer = 1
        Dim wrk_VerticalSpaceHeatToArena As Integer = 5

        wrk_LeftSideHeight = 25
        ' This is the difference between a text box's height and a label's height, used as a
        ' vertical offset to line the captions up with the boxes. It reads heat (1,1), so at least
        ' one session with one heat is required.
        wrk_LeftSideWidth = (Me.tbox_StartWeekDay(1, 1).Height - Me.lbl_LeftSideStartTimeLabel(1).Height)

        lbl_Heading.Location = New Point(wrk_VerticalSpaceAfterTitle, wrk_VerticalPositionHeading)
        btn_SaveAndClose.Location = New Point((lbl_Heading.Location.X + lbl_Heading.Width + 100), wrk_VerticalPositionHeading)
        btn_Cancel.Location = New Point((btn_SaveAndClose.Location.X + btn_SaveAndClose.Width + 50), wrk_VerticalPositionHeading)
        '
        'Remeasure the dtp_StartTime now that it knows the font (below) so we can reposition tbox.
        wrk_X = M4.ControlTextWidth(dtp_DefaultStartTime)
        dtp_DefaultStartTime.Width = wrk_X + 12
        '
        wrk_Y = lbl_Heading.Location.Y + lbl_Heading.Height + wrk_VerticalSpaceHeadingToDefaultValues
        wrk_X = wrk_TitleDefaultStartTimeX
        Me.lbl_DefaultWeekday.Location = New Point(wrk_X, wrk_Y)
        If lbl_DefaultWeekday.Width > tbox_DefaultWeekday.Width Then
            wrk_X = lbl_DefaultWeekday.Location.X + Me.lbl_DefaultWeekday.Width + wrk_StartDayBandwidth
        Else
            wrk_X = tbox_DefaultWeekday.Location.X + Me.tbox_DefaultWeekday.Width + wrk_StartDayBandwidth
        End If
        Me.lbl_DefaultStartTime.Location = New Point(wrk_X, wrk_Y)
        If lbl_DefaultStartTime.Width > dtp_DefaultStartTime.Width Then
            wrk_X = lbl_DefaultStartTime.Location.X + Me.lbl_DefaultStartTime.Width + wrk_StartDayBandwidth
        Else
            wrk_X = dtp_DefaultStartTime.Location.X + Me.dtp_DefaultStartTime.Width + wrk_StartDayBandwidth
        End If
        Me.lbl_DefaultArena.Location = New Point(wrk_X, wrk_Y)
        '
        wrk_Y = lbl_DefaultWeekday.Location.Y + Me.lbl_DefaultWeekday.Height + 5
        If UseArena Then
            lbl_DefaultArena.Enabled = True
            tbox_DefaultArena.Enabled = True
        Else
            lbl_DefaultArena.Enabled = False
            tbox_DefaultArena.Enabled = False
        End If
        '
        wrk_X = lbl_DefaultWeekday.Location.X
        Me.tbox_DefaultWeekday.Location = New Point(wrk_X, wrk_Y)
        wrk_X = lbl_DefaultStartTime.Location.X
        Me.dtp_DefaultStartTime.Location = New Point(wrk_X, wrk_Y)
        wrk_X = lbl_DefaultArena.Location.X
        Me.tbox_DefaultArena.Location = New Point(wrk_X, wrk_Y)
        If lbl_DefaultArena.Width > tbox_DefaultArena.Width Then
            wrk_X = lbl_DefaultArena.Location.X + Me.lbl_DefaultArena.Width + wrk_StartDayBandwidth
        Else
            wrk_X = tbox_DefaultArena.Location.X + Me.tbox_DefaultArena.Width + wrk_StartDayBandwidth
        End If
        Me.chbox_UseArena.Location = New Point(wrk_X, wrk_Y)
        '        
        'Position the Left Side  Vertically.
        'Set the Loop X.
        wrk_X = wrk_VerticalSpaceAfterTitle
        wrk_Y = tbox_DefaultWeekday.Location.Y + tbox_DefaultWeekday.Height + wrk_VerticalSpaceDefaultValuesToSession + lbl_Session(1).Height + wrk_VerticalSpaceSessionToAllHeats + lbl_Heat(1, 1).Height + wrk_VerticalSpaceHeatToHeat + wrk_LeftSideWidth
        ' One "Start time:" and "Arena:" caption pair is placed in the left margin per heat row.
        ' Rows are stepped by the heights of heat (1,1), so the captions line up only while every
        ' row is that height.
        For h = 1 To M3b.Comp.MaxUsedHeats Step 1
            Me.lbl_LeftSideStartTimeLabel(h).Location = New Point(wrk_X, wrk_Y)
            wrk_Y = wrk_Y + Me.tbox_StartWeekDay(1, 1).Height + wrk_VerticalSpaceHeatToArena
            If UseArena Then
                lbl_LeftSideArenaLabel(h).Visible = True
                lbl_LeftSideArenaLabel(h).Location = New Point(wrk_X, wrk_Y)
                wrk_Y = wrk_Y + Me.tbox_Arena(1, 1).Height + wrk_LeftSideHeight + Me.lbl_Heat(1, 1).Height + wrk_VerticalSpaceHeatToHeat
            Else
                lbl_LeftSideArenaLabel(h).Visible = False
                ' Without arenas, the step leaves out the arena box and its gap, so the captions
                ' follow the shorter rows.
                wrk_Y = wrk_Y - wrk_VerticalSpaceHeatToArena + wrk_LeftSideHeight + Me.lbl_Heat(1, 1).Height + wrk_VerticalSpaceHeatToHeat
            End If
        Next h
        '
        For s = 1 To M3b.Comp.TotNumSessions Step 1
            'Sets the Left point. Either Default (1st one) or several bands to the right
            wrk_X = wrk_TitleDefaultStartTimeX
            If s > 1 Then
                ' Each session is one column, starting 50 pixels right of the previous session's
                ' first-heat picker. A previous picker at X 300 and 60 wide gives X 410.
                wrk_X = dtp_StartDateTime(s - 1, 1).Location.X + dtp_StartDateTime(s - 1, 1).Width + wrk_StartTimeBandwidth
            End If
            '
            'Set the Y
            'This sets the Y for the first ROW.
            wrk_Y = tbox_DefaultWeekday.Location.Y + tbox_DefaultWeekday.Height + wrk_VerticalSpaceDefaultValuesToSession
            Me.lbl_Session(s).Location = New Point(wrk_X, wrk_Y)
            '
            wrk_Y = lbl_Session(s).Location.Y + Me.lbl_Session(s).Height + wrk_VerticalSpaceSessionToAllHeats
            For h = 1 To M3b.Comp.OssNumHeats(s) Step 1
                Me.lbl_Heat(s, h).Location = New Point(wrk_X, wrk_Y)
                wrk_Y = lbl_Heat(s, h).Location.Y + Me.lbl_Heat(s, h).Height + wrk_VerticalSpaceHeatToHeat
                Me.tbox_StartWeekDay(s, h).Location = New Point(wrk_X, wrk_Y)
                wrk_X = tbox_StartWeekDay(s, h).Location.X + Me.tbox_StartWeekDay(s, h).Width + wrk_StartWeekDayToStartTimeWidth
                Me.dtp_StartDateTime(s, h).Location = New Point(wrk_X, wrk_Y)
                wrk_X = wrk_TitleDefaultStartTimeX
                If s > 1 Then
                    ' wrk_X goes back to the column start so the arena box sits under the weekday
                    ' box. The picker width set next is what the following session's column is
                    ' measured from, so it has to be set before that column is placed.
                    wrk_X = dtp_StartDateTime(s - 1, 1).Location.X + dtp_StartDateTime(s - 1, 1).Width + wrk_StartTimeBandwidth
                End If
                'Make the NEXT one get set the same as this one.
                dtp_StartDateTime(s, h).Width = dtp_DefaultStartTime.Width
                wrk_Y = tbox_StartWeekDay(s, h).Location.Y + tbox_StartWeekDay(s, h).Height + wrk_VerticalSpaceHeatToArena
                If UseArena Then
                    tbox_Arena(s, h).Visible = True
                    tbox_Arena(s, h).Location = New Point(wrk_X, wrk_Y)
                    wrk_Y = tbox_Arena(s, h).Location.Y + Me.tbox_Arena(s, h).Height + wrk_LeftSideHeight
                    ' The arena box spans the weekday box, the 5-pixel gap and the picker, so its
                    ' right edge matches the picker's.
                    tbox_Arena(s, h).Width = tbox_StartWeekDay(s, h).Width + wrk_StartWeekDayToStartTimeWidth + dtp_StartDateTime(s, h).Width
                Else
                    tbox_Arena(s, h).Visible = False
                    wrk_Y = tbox_StartWeekDay(s, h).Location.Y + tbox_StartWeekDay(s, h).Height + wrk_LeftSideHeight
                End If
            Next h
        Next s
        '
        'Adjust the Right Boundary of the Form based on LastDTP control.
        wrk_FormRight = 0
        If wrk_FormRight < btn_Cancel.Location.X + btn_Cancel.Width Then
            wrk_FormRight = btn_Cancel.Location.X + btn_Cancel.Width
        End If
        If wrk_FormRight < chbox_UseArena.Location.X + chbox_UseArena.Width Then
            wrk_FormRight = chbox_UseArena.Location.X + chbox_UseArena.Width
        End If
        ' The last session's first picker marks the right-most column.
        If wrk_FormRight < dtp_StartDateTime(M3b.Comp.TotNumSessions, 1).Location.X + dtp_StartDateTime(M3b.Comp.TotNumSessions, 1).Width Then
            wrk_FormRight = dtp_StartDateTime(M3b.Comp.TotNumSessions, 1).Location.X + dtp_StartDateTime(M3b.Comp.TotNumSessions, 1).Width
        End If
        'Add margin to Right Boundary.
        wrk_FormRight = wrk_FormRight + 60
        ' The form is never wider than the main form's client area minus 50; AutoScroll reaches
        ' the rest.
        If wrk_FormRight > M11.F0.ClientRectangle.Width - 50 Then
            wrk_FormRight = M11.F0.ClientRectangle.Width - 50
        End If
        Me.Width = wrk_FormRight
        '
        'Adjust the Low Boundary of the Form based on LastDTP control.
        wrk_FormBottom = 0
        If UseArena Then
            ' The bottom comes from the last heat of the session with the most heats, the lowest
            ' control on the form.
            wrk_FormBottom = tbox_Arena(M3b.Comp.SessionWithMaxUsedHeats, M3b.Comp.MaxUsedHeats).Location.Y + tbox_Arena(M3b.Comp.SessionWithMaxUsedHeats, M3b.Comp.MaxUsedHeats).Height + 20
        Else
            wrk_FormBottom = tbox_StartWeekDay(M3b.Comp.SessionWithMaxUsedHeats, M3b.Comp.MaxUsedHeats).Location.Y + tbox_StartWeekDay(M3b.Comp.SessionWithMaxUsedHeats, M3b.Comp.MaxUsedHeats).Height + 20
        End If
        wrk_FormBottom = wrk_FormBottom + 60
        If wrk_FormBottom > M11.F0.ClientRectangle.Height - 100 Then
            wrk_FormBottom = M11.F0.ClientRectangle.Height - 100
        End If
        ' The size must be set before the centring below, which uses this form's client width. A
        ' main client area 1200 wide and this one at 800 gives X 200, always 75 pixels down.
        Me.Height = wrk_FormBottom
        '
        'Set the upper left point.
        'This Point sets location of upper left corner where the FORM is placed, relative to the Parent's client area.
        'Me (Form) refers to this Form (named 'Form_TimeArena'), and since we are using it WITHIN the 'Form_TimeArena', and NOT 'By Reference', 
        'so we do NOT supply a form-name and period ('F0.). But, if we are manipulating the Form 'By-Reference' (from Program Form_Main.Frm) 
        'we would have to use 'F0.Me' (for the Form_Main) and then the 'F0.' prefix is used to refer to whoever is using it 'by-reference'. 
        'Point to set. I want it centered in the underlying form, but offset down by 75 pixels.
        Me.Location = New Point(CInt(M11.F0.ClientRectangle.Width / 2) - CInt(Me.ClientRectangle.Width / 2), 75)
        '
    End Sub
    '#######################################################################################
    Private Sub hdlr_tbox_DefaultWeekday_TextChanged(Sender As System.Object, e As System.EventArgs)
        Dim h As Integer
        Dim s As Integer

        If ThisFormIsLoading Then
            Exit Sub
        End If

        'Loop thru all the other textboxes. If the value was equal to the previous Default value, update it with the new Default.


        If Not MsgShownUpdateWeekday AndAlso Not GloballyUpdateWeekday Then
            Dim Msg1, Msg2, Msg3, Caption As String
            Dim Result As DialogResult

            'Customize Sstrings.
            Caption = "Update all Weekdays"
            Msg1 = "One or more of the Weekdays have already been updated separately." & vbCrLf & vbCrLf
            Msg2 = "Do you want to override all weekdays with the new default value or just those that have not already been updated separately?" & vbCrLf & vbCrLf
            Msg3 = "Please select Yes or No."
            Result = MessageBox.Show( _
                Msg1 & _
                Msg2 & _
                Msg3 _
                , _
                Caption _
                , _
                MessageBoxButtons.YesNo _
                , _
                MessageBoxIcon.Question _
                , _
                MessageBoxDefaultButton.Button2 _
                )
            ' Yes copies the default into every heat from now on. No, the default button, copies
            ' it only into heats whose flag says they still follow the default.
            If Result = Windows.Forms.DialogResult.Yes Then
                Me.GloballyUpdateWeekday = True
            End If
            Me.MsgShownUpdateWeekday = True
        End If

        GlobalUpdateInProgress = True
        For s = 1 To M3b.Comp.TotNumSessions Step 1
            For h = 1 To M3b.Comp.OssNumHeats(s) Step 1
                If GloballyUpdateWeekday Then
                    tbox_StartWeekDay(s, h).Text = tbox_DefaultWeekday.Text
                ElseIf GloballyUpdateThisWeekday(s, h) Then
                    tbox_StartWeekDay(s, h).Text = tbox_DefaultWeekday.Text
                End If
            Next h
        Next s

        GlobalUpdateInProgress = False
        DumpSnapShotFormInfo("DefaultWeekdayChange")

    End Sub
    '#######################################################################################
    Private Sub hdlr_dtp_DefaultStartTime_ValueChanged(Sender As System.Object, e As System.EventArgs)
        Dim DTP_TimeOnly As DateTime
        Dim h As Integer
        Dim s As Integer

        If ThisFormIsLoading Then
            Exit Sub
        End If

        'Prevent control from getting away
        DTP_TimeOnly = dtp_DefaultStartTime.Value
        ' If a spin carried the year more than 50 years back, it is moved forward 100 years.
        ' Setting Value here raises ValueChanged again inside this handler.
        If DTP_TimeOnly.Year < (DateTime.Now.Year - 50) Then
            dtp_DefaultStartTime.Value = dtp_DefaultStartTime.Value.AddYears(+100)
        End If

        'This Code has some additional feature I do not want to change.
        'The Underlying data needs to be only on a 5-mminute boundary, not 1-minute boundary.
        If Not navigatingDateTimePicker Then
            'This prevents recursive calling from navigating the control.
            navigatingDateTimePicker = True

            'Calculate the time portion of the last value selected.
            Dim incrementMinutes = 60   'Value is unused. Can set it to anything.
            Dim wrk_TimeSpan As TimeSpan
            ' Every change is rounded to a five-minute boundary, and mPrevDate decides the
            ' direction. A change of exactly +59 minutes goes one hour back. For example, 11:00 to
            ' 11:59 gives (719 - 60) / 5 = 131.8, floored to 131, so 655 minutes, which is 10:55.
            ' Otherwise a step up rounds up (10:05 to 10:06 gives 10:10) and a step down rounds
            ' down (10:05 to 10:04 gives 10:00).
            wrk_TimeSpan = Me.dtp_DefaultStartTime.Value - Me.dtp_DefaultStartTime.Value.Date
            Dim wrk_Delta As TimeSpan
            wrk_Delta = dtp_DefaultStartTime.Value - mPrevDate

            'If value changed by one minute down (from 11:00 to 10:59)
            'otherwise changed by an hour, then go back a whole hour.
            If wrk_Delta.TotalMinutes = 59 Then
                'Round down to nearest 60
                incrementMinutes = 5 * Math.Floor((wrk_TimeSpan.TotalMinutes - 60) / 5)
            ElseIf dtp_DefaultStartTime.Value > mPrevDate Then
                'round up to next 5
                incrementMinutes = 5 * Math.Ceiling(wrk_TimeSpan.TotalMinutes / 5)
            Else
                'round down to next 5
                incrementMinutes = 5 * Math.Floor(wrk_TimeSpan.TotalMinutes / 5)
            End If
            ' Only the time of day changes; the date part is kept.
            dtp_DefaultStartTime.Value = dtp_DefaultStartTime.Value.Date + TimeSpan.FromMinutes(incrementMinutes)
            navigatingDateTimePicker = False
        End If

        ' This is saved after rounding, so the next step is judged from the rounded value.
        mPrevDate = dtp_DefaultStartTime.Value


        If Not MsgShownUpdateStartTime AndAlso Not GloballyUpdateStartTime Then
            Dim Msg1, Msg2, Msg3, Caption As String
            Dim Result As DialogResult

            'Customize Sstrings.
            Caption = "Update all Start times"
            Msg1 = "One or more of the Start Times have already been updated separately." & vbCrLf & vbCrLf
            Msg2 = "Do you want to override all Start Times with the new default value or just those that have not already been updated separately?" & vbCrLf & vbCrLf
            Msg3 = "Please select Yes or No."
            Result = MessageBox.Show( _
                Msg1 & _
                Msg2 & _
                Msg3 _
                , _
                Caption _
                , _
                MessageBoxButtons.YesNo _
                , _
                MessageBoxIcon.Question _
                , _
                MessageBoxDefaultButton.Button2 _
                )
            If Result = Windows.Forms.DialogResult.Yes Then
                Me.GloballyUpdateStartTime = True
            End If
            Me.MsgShownUpdateStartTime = True
        End If

        ' The pickers copy the full DateTime, date included. The equality tests also compare the
        ' date, so a heat with the same time on another date counts as changed.
        GlobalUpdateInProgress = True
        For s = 1 To M3b.Comp.TotNumSessions Step 1
            For h = 1 To M3b.Comp.OssNumHeats(s) Step 1
                If GloballyUpdateStartTime Then
                    dtp_StartDateTime(s, h).Value = dtp_DefaultStartTime.Value
                ElseIf GloballyUpdateThisStartTime(s, h) Then
                    dtp_StartDateTime(s, h).Value = dtp_DefaultStartTime.Value
                End If
                mPrevDate2(s, h) = dtp_StartDateTime(s, h).Value
            Next h
        Next s

        GlobalUpdateInProgress = False
        DumpSnapShotFormInfo("DefaultStartTimeChange")

    End Sub
    '#######################################################################################
    Private Sub hdlr_tbox_DefaultArena_TextChanged(Sender As System.Object, e As System.EventArgs)
        Dim h As Integer
        Dim s As Integer

        If ThisFormIsLoading Then
            Exit Sub
        End If

        If Not MsgShownUpdateArena AndAlso Not GloballyUpdateArena Then
            Dim Msg1, Msg2, Msg3, Caption As String
            Dim Result As DialogResult

            'Customize Sstrings.
            Caption = "Update all Arenas"
            Msg1 = "One or more of the Arenas have already been updated separately." & vbCrLf & vbCrLf
            Msg2 = "Do you want to override all Arenas with the new default value or just those that have not already been updated separately?" & vbCrLf & vbCrLf
            Msg3 = "Please select Yes or No."
            Result = MessageBox.Show( _
                Msg1 & _
                Msg2 & _
                Msg3 _
                , _
                Caption _
                , _
                MessageBoxButtons.YesNo _
                , _
                MessageBoxIcon.Question _
                , _
                MessageBoxDefaultButton.Button2 _
                )
            If Result = Windows.Forms.DialogResult.Yes Then
                Me.GloballyUpdateArena = True
            End If
            Me.MsgShownUpdateArena = True
        End If

        GlobalUpdateInProgress = True
        For s = 1 To M3b.Comp.TotNumSessions Step 1
            For h = 1 To M3b.Comp.OssNumHeats(s) Step 1
                If GloballyUpdateArena Then
                    tbox_Arena(s, h).Text = tbox_DefaultArena.Text
                ElseIf GloballyUpdateThisArena(s, h) Then
                    tbox_Arena(s, h).Text = tbox_DefaultArena.Text
                End If
            Next h
        Next s

        GlobalUpdateInProgress = False
        DumpSnapShotFormInfo("DefaultArenaChange")

    End Sub
    '#######################################################################################
    Private Sub hdlr_chbox_UseArena_CheckedChanged(Sender As System.Object, e As System.EventArgs)

        ' This is set before the loading check, so during Load it stays True until Load clears it.
        DoNotPaint = True

        If ThisFormIsLoading Then
            Exit Sub
        End If

        UseArena = chbox_UseArena.Checked
        If Not UseArena Then
            ' Clearing the default arena runs that box's own handler first. It may prompt, and it
            ' copies the empty text into the heats it applies to, with its own dump, before the
            ' layout is redone. Checking the box again does not bring the old arena texts back.
            tbox_DefaultArena.Text = ""
        End If
        PositionControls()
        DumpSnapShotFormInfo("UseArenaOnOff")

        DoNotPaint = False
        Me.Refresh()

    End Sub
    '#######################################################################################

    Private Sub hdlr_tbox_StartWeekDay_TextChanged(sender As System.Object, e As System.EventArgs)

        Dim wrk_TextBoxName As String
        Dim wrk_DotName() As String
        Dim wrk_S As Integer
        Dim wrk_H As Integer

        If ThisFormIsLoading Then
            Exit Sub
        End If
        'GlobalUpdateInProgress will be Y/N depending if this sub called directly or by the GlobalUpdate.
        If GlobalUpdateInProgress Then
            'Do nothing - just exit.
            'The update is being done by the GlobalUpdate code.
            Exit Sub
        End If

        'Get the Session-Heat numbers
        wrk_TextBoxName = DirectCast(sender, TextBox).Name
        wrk_DotName = wrk_TextBoxName.Split("."c)
        wrk_S = CInt(wrk_DotName(0))
        wrk_H = CInt(wrk_DotName(1))

        ' Editing one heat before the prompt has been shown turns the global flag off, so the next
        ' default change will ask. After the prompt has been answered, the user's choice stands.
        If Not MsgShownUpdateWeekday Then
            GloballyUpdateWeekday = False
        End If

        ' A heat typed back to the default value follows the default again.
        If tbox_StartWeekDay(wrk_S, wrk_H).Text = tbox_DefaultWeekday.Text Then
            GloballyUpdateThisWeekday(wrk_S, wrk_H) = True
        Else
            GloballyUpdateThisWeekday(wrk_S, wrk_H) = False
        End If

        DumpSnapShotFormInfo("SingleWeekdayChange")

    End Sub
    '#######################################################################################
    Private Sub hdlr_dtp_StartDateTime_ValueChanged(sender As System.Object, e As System.EventArgs)
        Dim wrk_TextBoxName As String
        Dim wrk_DotName() As String
        Dim wrk_S As Integer
        Dim wrk_H As Integer
        Dim incrementMinutes As Integer
        Dim wrk_TimeSpan As TimeSpan
        Dim wrk_Delta As TimeSpan

        If ThisFormIsLoading Then
            Exit Sub
        End If
        'GlobalUpdateInProgress will be Y/N depending if this sub called directly or by the GlobalUpdate.
        If GlobalUpdateInProgress Then
            'Do nothing - just exit.
            'The update is being done by the GlobalUpdate code.
            Exit Sub
        End If
        '
        'Get the Session-Heat numbers
        wrk_TextBoxName = DirectCast(sender, DateTimePicker).Name
        wrk_DotName = wrk_TextBoxName.Split("."c)
        wrk_S = CInt(wrk_DotName(0))
        wrk_H = CInt(wrk_DotName(1))

        'This Code has some additional feature I do not want to change.
        'The Underlying data needs to be only on a 5-mminute boundary, not 1-minute boundary.
        If Not navigatingDateTimePicker Then
            'This prevents recursive calling from navigating the control.
            navigatingDateTimePicker = True
            '
            'Calculate the time portion of the last value selected.
            incrementMinutes = 60   'Value is unused. Can set it to anything.
            wrk_TimeSpan = Me.dtp_StartDateTime(wrk_S, wrk_H).Value - Me.dtp_StartDateTime(wrk_S, wrk_H).Value.Date
            wrk_Delta = dtp_StartDateTime(wrk_S, wrk_H).Value - mPrevDate2(wrk_S, wrk_H)

            'If value changed by one minute down (from 11:00 to 10:59)
            'otherwise changed by an hour, then go back a whole hour.
            If wrk_Delta.TotalMinutes = 59 Then
                'Round down to nearest 60
                incrementMinutes = CInt(5 * Math.Floor((wrk_TimeSpan.TotalMinutes - 60) / 5))
            ElseIf dtp_StartDateTime(wrk_S, wrk_H).Value > mPrevDate2(wrk_S, wrk_H) Then
                'round up to next 5
                incrementMinutes = CInt(5 * Math.Ceiling(wrk_TimeSpan.TotalMinutes / 5))
            Else
                'round down to next 5
                incrementMinutes = CInt(5 * Math.Floor(wrk_TimeSpan.TotalMinutes / 5))
            End If

            ' Same rounding and +59-minute rule as the default picker, measured against this
            ' heat's own previous value in mPrevDate2.
            dtp_StartDateTime(wrk_S, wrk_H).Value = dtp_StartDateTime(wrk_S, wrk_H).Value.Date + TimeSpan.FromMinutes(incrementMinutes)
            navigatingDateTimePicker = False
        End If

        mPrevDate2(wrk_S, wrk_H) = dtp_StartDateTime(wrk_S, wrk_H).Value


        If Not MsgShownUpdateStartTime Then
            GloballyUpdateStartTime = False
        End If

        ' The full DateTime is compared, so a different date part keeps the heat off the default.
        If dtp_StartDateTime(wrk_S, wrk_H).Value = dtp_DefaultStartTime.Value Then
            GloballyUpdateThisStartTime(wrk_S, wrk_H) = True
        Else
            GloballyUpdateThisStartTime(wrk_S, wrk_H) = False
        End If

        DumpSnapShotFormInfo("SingleStartTimeChange")

    End Sub
    '#######################################################################################
    Private Sub hdlr_tbox_Arena_TextChanged(sender As System.Object, e As System.EventArgs)

        Dim wrk_TextBoxName As String
        Dim wrk_DotName() As String
        Dim wrk_S As Integer
        Dim wrk_H As Integer

        If ThisFormIsLoading Then
            Exit Sub
        End If
        'GlobalUpdateInProgress will be Y/N depending if this sub called directly or by the GlobalUpdate.
        If GlobalUpdateInProgress Then
            'Do nothing - just exit.
            'The update is being done by the GlobalUpdate code.
            Exit Sub
        End If

        'Get the Session-Heat numbers
        wrk_TextBoxName = DirectCast(sender, TextBox).Name
        wrk_DotName = wrk_TextBoxName.Split("."c)
        wrk_S = CInt(wrk_DotName(0))
        wrk_H = CInt(wrk_DotName(1))

        If Not MsgShownUpdateArena Then
            GloballyUpdateArena = False
        End If

        If tbox_Arena(wrk_S, wrk_H).Text = tbox_DefaultArena.Text Then
            GloballyUpdateThisArena(wrk_S, wrk_H) = True
        Else
            GloballyUpdateThisArena(wrk_S, wrk_H) = False
        End If

        DumpSnapShotFormInfo("SingleArenaChange")

    End Sub
#Region "AutoTest Code and GoldenFile Creation Code."
    '#######################################################################################
    Private Sub DumpSnapShotFormInfo(ByVal ActionType As String)
        '(Similar code is in several other Forms.)
        'This sub is used to provide a snapshot of the current Form activity.
        'ActionType is a short verbalized descriptor tlling the user WHAT action they took that incated they want a snapshot.
        'Loop thru s/h. Determine if Default is set True/False for any item, and do Dumps for the appropriate S/H combinations.
        'The DumpSnapShotFormInfo() calls precede EVERY instance where user makes a change to a cell. Therefore we need to
        'find out the source of the call (directly or indirectly) from a User Click (direct caller can be Test program too.)
        'If the call to Dump is indirect (from a click that causes a change in a sister control rather than by the Test pgm
        'making a direct call on the DumpSnapShotFormInfo(), then suppress the hdmp.
        '
        'After a dump is created (one for each user click) we also set a variable to say that dump just happend.
        'In case the user code calls to Dump a second time, possible from several different subs in a row cascading (from the 
        'same user action), then the PrevActionType will match the argument variable. If that occurs, do not do the second hdump.
        'In this case we do not want to call a dump twice, b/c the second dump would take AS MUCH TIME as the first and
        'make the AutoTest program take much longer to run. So, check to see if the first dump (of a given user action
        'is already called, and if so, do nothing but exit the subroutine.
        Dim DumpDescr As String
        Dim CompHeat As Integer
        Dim Q_Arena As String
        Dim oFile As System.IO.StreamWriter
        Dim Messg As String


        ' This only runs when AutoTest is on. A call whose ActionType equals the previous call's
        ' is skipped, so several actions of one kind in a row give one file. PrevActionType is
        ' stored before the file is opened, so a failed or rejected dump is not tried again for
        ' that type.
        If M12.tpAutoTest = False Then Exit Sub
        'If the same action (as the one before this one) causes the call to return here,
        'then just exit without doing a second dump.
        If ActionType = PrevActionType Then Exit Sub


        'We'll set it now. Even though we have not called the file OPEN logic, we have fully validated I/P args.
        PrevActionType = ActionType

        Select Case ActionType
            Case "StartUp"
                DumpDescr = "The form was Loaded"
            Case "DefaultWeekdayChange"
                DumpDescr = "The DefaultWeekday was Changed"
            Case "DefaultStartTimeChange"
                DumpDescr = "The DefaultStartTime was Changed"
            Case "DefaultArenaChange"
                DumpDescr = "The DefaultArena was Changed"
            Case "UseArenaOnOff"
                DumpDescr = "The UseArena option was set On/Off"
            Case "SingleWeekdayChange"
                DumpDescr = "A single Weekday field was Changed"
            Case "SingleStartTimeChange"
                DumpDescr = "A single StartTime field was Changed"
            Case "SingleArenaChange"
                DumpDescr = "A single Arena field was Changed"
            Case Else
                ' For an unknown ActionType a message is shown and nothing is written, while
                ' PrevActionType already holds that type.
                MsgBox("Internal error in DumpSnapShotFormInfo. ActionType = " & ActionType)
                Exit Sub
        End Select
        '
        '           TITLE PAGE
        Q_Arena = M4.NextFileName("SnapShotDump TimeArena", "", 1)
        ' The Finally disposes the writer, which flushes and closes the file even if a write
        ' throws.
        oFile = New System.IO.StreamWriter(Q_Arena)
        Try
            oFile.WriteLine("This file containes a snapshot of the Data currently Displayed on the Comp Form.")
            oFile.WriteLine()
            oFile.WriteLine("The User Action that triggered this dump was: " & DumpDescr)
            oFile.WriteLine()
            oFile.WriteLine("DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  " _
                          & "DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA")
            oFile.WriteLine()
            oFile.WriteLine("Default Start Weekday = " & tbox_DefaultWeekday.Text)
            oFile.WriteLine("Default Start Time =    " & CStr(dtp_DefaultStartTime.Value))
            If UseArena Then
                Messg = "Yes"
            Else
                Messg = "No"
            End If
            oFile.WriteLine("Is Arena Used ?         " & Messg)
            If UseArena Then
                oFile.WriteLine("Default Arena =         " & tbox_DefaultArena.Text)
            End If
            oFile.WriteLine()

            'Print out the header.
            Const HDMP_COL_SPACING As Integer = 40
            Messg = ""
            For wrk_S = 1 To M3b.Comp.TotNumSessions Step 1
                ' Session 1 starts at character 1 and session s at 2 + (s - 1) * 40, so session 2
                ' at 42 and session 3 at 82. Space(100) pads each entry so the next Left always
                ' has enough characters. Text running past the next column's start is cut off, and
                ' RTrim drops the padding.
                Messg = Microsoft.VisualBasic.Left(Messg, 1 + ((wrk_S - 1) * HDMP_COL_SPACING)) & _
                        "Session " & wrk_S & Space(100)
            Next
            oFile.WriteLine(RTrim(Messg))

            oFile.WriteLine()
            For CompHeat = 1 To M3b.Comp.MaxUsedHeats Step 1
                Messg = ""
                For wrk_S = 1 To M3b.Comp.TotNumSessions Step 1
                    ' The row ends at the first session with fewer heats than CompHeat, and
                    ' sessions after it are not printed on that row.
                    If CompHeat > M3b.Comp.OssNumHeats(wrk_S) Then Exit For
                    Messg = Microsoft.VisualBasic.Left(Messg, 1 + ((wrk_S - 1) * HDMP_COL_SPACING)) & _
                            "Heat " & CompHeat & Space(100)
                Next
                oFile.WriteLine(RTrim(Messg))
                '
                'Print a line of weekday and starttime for each heat.
                Messg = ""
                For wrk_S = 1 To M3b.Comp.TotNumSessions Step 1
                    If CompHeat > M3b.Comp.OssNumHeats(wrk_S) Then Exit For
                    Messg = Microsoft.VisualBasic.Left(Messg, 1 + ((wrk_S - 1) * HDMP_COL_SPACING)) & _
                            tbox_StartWeekDay(wrk_S, CompHeat).Text & "  " & dtp_StartDateTime(wrk_S, CompHeat).Value.ToString & Space(100)
                Next
                oFile.WriteLine(RTrim(Messg))
                '
                'Print a line of arena for each heat.
                If UseArena Then
                    Messg = ""
                    For wrk_S = 1 To M3b.Comp.TotNumSessions Step 1
                        If CompHeat > M3b.Comp.OssNumHeats(wrk_S) Then Exit For
                        Messg = Microsoft.VisualBasic.Left(Messg, 1 + ((wrk_S - 1) * HDMP_COL_SPACING)) & _
                                tbox_Arena(wrk_S, CompHeat).Text & Space(100)
                    Next
                    oFile.WriteLine(RTrim(Messg))
                End If

                '4 SEP 10  Add a blank line b/w heats.
                oFile.WriteLine()

            Next CompHeat
        Finally
            If Not oFile Is Nothing Then
                oFile.Dispose()
            End If
        End Try
    End Sub
#End Region
    '#######################################################################################
    '#######################################################################################
    Private Sub hdlr_btn_SaveAndClose_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' Copies the screen into the caller's arrays. Arena text is saved for every heat even when
        ' arenas are off, and then the hidden boxes hold whatever they last had.
        Dim s As Integer
        Dim h As Integer

        'Populate the Data
        'Get the Form data for the Top values
        wrk_DefaultStartWeekday(0) = tbox_DefaultWeekday.Text
        wrk_DefaultStartTime(0) = dtp_DefaultStartTime.Value
        wrk_DefaultArena(0) = tbox_DefaultArena.Text
        '
        For s = 1 To M3b.Comp.TotNumSessions Step 1
            For h = 1 To M3b.Comp.OssNumHeats(s) Step 1
                wrk_HeatStartWeekday(s, h) = tbox_StartWeekDay(s, h).Text
                wrk_HeatStartTime(s, h) = dtp_StartDateTime(s, h).Value
                wrk_HeatArena(s, h) = tbox_Arena(s, h).Text
            Next h
        Next s ' go to the next session.

        ' DialogResult tells a ShowDialog caller which button closed the form.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    '#######################################################################################
    '#######################################################################################
    Private Sub hdlr_btn_Cancel_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    '#######################################################################################
    Private Sub frm_TimeArena_Click(sender As Object, e As EventArgs) Handles Me.Click

    End Sub
    '#######################################################################################
    Private Sub frm_TimeArena_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        'Set focus to the first control on the form. This causes the first control to be blue without moving the
        'mouse to that item and clicking. RE-usable.
        lbl_Heading.Focus()

    End Sub
    '#######################################################################################

    Private Sub frm_TimeArena_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Slots 1 to 6 are used; slot 0 is not.
        Dim d(6) As Integer
        Dim y(6) As Integer
        Dim h As Integer
        Dim s As Integer

        If DoNotPaint Then Exit Sub

        ' A closed blue box around the default row, from the weekday label to the Use Arena
        ' checkbox. The fifth point repeats the first to close it.
        d(1) = lbl_DefaultWeekday.Location.X - 10
        y(1) = lbl_DefaultWeekday.Location.Y - 10
        d(2) = chbox_UseArena.Location.X + chbox_UseArena.Width + 10
        y(2) = lbl_DefaultWeekday.Location.Y - 10
        d(3) = chbox_UseArena.Location.X + chbox_UseArena.Width + 10
        y(3) = tbox_DefaultWeekday.Location.Y + tbox_DefaultWeekday.Height + 10
        d(4) = lbl_DefaultWeekday.Location.X - 10
        y(4) = tbox_DefaultWeekday.Location.Y + tbox_DefaultWeekday.Height + 10
        Dim myPoints1() As Point = {New Point(d(1), y(1)), _
                                          New Point(d(2), y(2)), _
                                          New Point(d(3), y(3)), _
                                          New Point(d(4), y(4)), _
                                          New Point(d(1), y(1))}
        ' Create pen.
        Dim blackPen As New Pen(Color.Blue, 2)
        ' Draw lines between original points to screen.
        e.Graphics.DrawLines(blackPen, myPoints1)
        blackPen.Dispose()


        For s = 1 To M3b.Comp.TotNumSessions Step 1
            For h = 1 To M3b.Comp.OssNumHeats(s) Step 1
                ' Each heat outline starts just right of the heat label, runs round the heat's
                ' boxes and ends at the label's left edge, so the line leaves the label text
                ' uncovered.
                d(1) = lbl_Heat(s, h).Location.X + lbl_Heat(s, h).Width + 5
                y(1) = lbl_Heat(s, h).Location.Y + 10
                d(2) = dtp_StartDateTime(s, h).Location.X + dtp_StartDateTime(s, h).Width + 10
                y(2) = lbl_Heat(s, h).Location.Y + 10
                If UseArena Then
                    d(3) = dtp_StartDateTime(s, h).Location.X + dtp_StartDateTime(s, h).Width + 10
                    y(3) = tbox_Arena(s, h).Location.Y + tbox_Arena(s, h).Height + 10
                    d(4) = lbl_Heat(s, h).Location.X - 10
                    y(4) = tbox_Arena(s, h).Location.Y + tbox_Arena(s, h).Height + 10
                Else
                    d(3) = dtp_StartDateTime(s, h).Location.X + dtp_StartDateTime(s, h).Width + 10
                    y(3) = tbox_StartWeekDay(s, h).Location.Y + tbox_StartWeekDay(s, h).Height + 10
                    d(4) = lbl_Heat(s, h).Location.X - 10
                    y(4) = tbox_StartWeekDay(s, h).Location.Y + tbox_StartWeekDay(s, h).Height + 10
                End If
                d(5) = lbl_Heat(s, h).Location.X - 10
                y(5) = lbl_Heat(s, h).Location.Y + 10
                d(6) = lbl_Heat(s, h).Location.X
                y(6) = lbl_Heat(s, h).Location.Y + 10
                Dim myPoints2() As Point = {New Point(d(1), y(1)), _
                                    New Point(d(2), y(2)), _
                                    New Point(d(3), y(3)), _
                                    New Point(d(4), y(4)), _
                                    New Point(d(5), y(5)), _
                                    New Point(d(6), y(6))}
                ' Create pen.
                Dim blackPen2 As New Pen(Color.Blue, 2)
                ' Draw lines between original points to screen.
                e.Graphics.DrawLines(blackPen2, myPoints2)
                blackPen2.Dispose()
            Next h
        Next s

    End Sub
End Class
