' Runs a dialog where the user sets how many Semi-Final and Final heats a competition gets and how
' many lines each heat has. It starts either from a default worked out from the session heats or
' from the configuration stored in Comp. Load sizes the form and spreads the session lines over
' the heats. Shown then builds one layout, and each layout routine rebuilds the per-heat label and
' combo arrays, recounts the used lines, sets the radio header and repositions everything, in that
' order. The New* fields hold the edited counts that mirror the combo boxes, and several Boolean
' flags decide which event handlers act on changes made in code. OK validates the counts, writes
' the result into AccessibleName and AccessibleDescription and closes with DialogResult OK, while
' Cancel leaves those properties untouched.
Imports System.IO

Public Class frm_ConfFin
    '+-------------------------------------------------------------------------------------------------------------------------+
    '|    P a n e l      *****      N a v i g a t o r    **********************************************************************|
    '|    Control names:                                            CTRL               Which Panel is the controld Located |
    '|    frm_SortTimes                                                                previously it was frm_Percent          |
    '|    pnl_TPI                                                            Top Panel                                       |
    '|    pnl_Session                                                        Top Panel                                       |
    '+-------------------------------------------------------------------------------------------------------------------------+

    Dim FirstTimeLoad As Boolean

    ' New (changed) values that should be written back to the database on OK

    Dim NewLowerFinals As Boolean
    ''' <summary>
    ''' Heat counts being edited; they start from the chosen layout, change with the Add and Remove
    ''' buttons, and are the counts the OK handler checks and reports back.
    ''' </summary>
    Dim NewNumHeatsSF As Integer
    Dim NewNumHeatsF As Integer
    ''' <summary>
    ''' Lines per heat, indexed from 1 with index 0 unused, so the upper bound equals the heat
    ''' count; each slot mirrors the combo box of the same heat and is updated by the combo
    ''' handlers.
    ''' </summary>
    Dim NewNumLinesSF() As Integer
    Dim NewNumLinesF() As Integer
    ' The default setup the number of lines to be used in the Semi-Finals and Finals equals the number of lines in the Sessions
    ' This routine will specify how many Lines have been specified for all Session Heats by adding all Lines together.
    ' NumLinesSession() = used if you want to check the specified (Used and Not used) Lines for the A-Final
    Dim NumLinesSession() As Integer
    ''' <summary>
    ''' Sums of the combo values as last computed by UppdateLinesUsed; UpdateHeaderRadioButtens
    ''' reads TotNumLinesF when choosing between Default and Custom without Semi-Finals.
    ''' </summary>
    Dim TotNumLinesSF As Integer
    Dim TotNumLinesF As Integer

    ''' <summary>
    ''' Controls that live for the whole life of the form, built once by CreateStaticControls; the
    ''' Semi-Final buttons, the Semi-Final totals label and rbtn_LowerFinals are only created when
    ''' Comp.NumSemiFinals is 1, and every use of them sits under that same test.
    ''' </summary>
    Private lbl_Heading As Label
    Private pnl_DefaultRadioButtons As Panel
    Private rbtn_Default As RadioButton
    Private rbtn_LowerFinals As RadioButton
    Private rbtn_Custom As RadioButton
    Private pnl_RadioButtonControls As Panel
    Private pnl_DynamicControls As Panel
    Private pnl_StaticControls As Panel
    Private lbl_UsedNotUsedLinesSF As Label
    Private lbl_UsedNotUsedLinesFinal As Label
    Private btn_AddFinal, btn_DelFinal, btn_AddSF, btn_DelSF As Button
    Private btn_OK, btn_Cancel As Button
    '   +------------------------------------------------------+
    '   |   TPI = Timed Performance Interval                   |
    '   |   SF = Semi-Finals.                                  |
    '   |   GP = SyveVel                                     |
    '   |   Partly dynamic panel controls                      |
    '   +------------------------------------------------------+

    ' Use this to easily define the number control (heats, lines, etc) use in the replacment panel
    Private lbl_SF() As Label
    ''' <summary>
    ''' Per-heat rows, indexed from 1 by heat number like NewNumLinesF; AddOneSF and AddOneFinal
    ''' grow these arrays, and DelOneSF and DelOneFinal shrink them from the top.
    ''' </summary>
    Private lbl_Final() As Label
    ''' <summary>
    ''' Each combo box stores its own heat index in Name, which the SelectedIndexChanged handlers
    ''' convert back with CInt to find the slot to update.
    ''' </summary>
    Private cbox_SF() As ComboBox
    Private cbox_Final() As ComboBox

    ''' <summary>
    ''' Scratch strings for message box captions (LineC) and text parts (Line1 to Line9), shared by
    ''' the button handlers; the OK handler resets them all before it builds its warning text.
    ''' </summary>
    Dim LineC As String
    Dim Line1 As String
    Dim Line2 As String
    Dim Line3 As String
    Dim Line4 As String
    Dim Line5 As String
    Dim Line6 As String
    Dim Line7 As String
    Dim Line8 As String
    Dim Line9 As String

    ''' <summary>
    ''' Indices 1 to 26 hold the letters A to Z, filled in Load; index 0 stays empty, and heats
    ''' beyond 26 are labelled with two dots instead of a letter.
    ''' </summary>
    Dim FinalLetter(26) As String

    ''' <summary>
    ''' Holds Default, LowerFinals or Custom; it decides whether the combo handlers sync lines and
    ''' whether a heat or line change re-derives the radio header.
    ''' </summary>
    Dim SelectedConfiguration As String
    Dim LastUsedConfiguration As String

    ' Uses to display Set Focus() in for heat numbers.
    '   Otherwise (at least in Win Vista) the first ComboBox is hilighted at beginning - including every time
    '   the Clear button is pressed.
    Dim ComboBoxExecuteCode As Boolean = False
    ' Use to track if user has checked custom. If custom is true but it was set automatically (security/dev reasons) it will not say user has selected custom 
    Dim CustomSetByUserAction As Boolean

    ' Use to only show automatic msgs once. If change to custom show automatic msg about default None show msg about custom
    Dim ShowInitMsg As Boolean = False

    ' Skipp a reapeating code because the rbtn_Default_CheckedChanged also triggers the MouseDown
    Dim rbtn_DefaultWasClicked As Boolean
    ' Skipp a reapeating code because the rbtn_LowerFinals_CheckedChanged also triggers the MouseDown
    Dim rbtn_LowerFinalsWasClicked As Boolean

    ''' <summary>
    ''' Line-break shorthands used when composing message box texts.
    ''' </summary>
    Dim nl As String = vbNewLine
    Dim nl2 As String = vbNewLine & vbNewLine
    ''' <summary>
    ''' Cleared at the end of Shown, once the first layout has been built.
    ''' </summary>
    Dim FormIsLoading As Boolean = True

    ''' <summary>
    ''' Sizes and places the form relative to F0's client area, reads FirstTimeLoad and computes the
    ''' session line distribution before the permanent controls are built.
    ''' </summary>
    Private Sub frm_ConfFin_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim Xl, Yl, W, H As Integer
        Dim i As Integer
        Dim XL2 As Integer
        Dim DefaultBtnW, DefaultY As Integer
        Dim VarX As Integer

        Dim DefaultWidth As Integer
        ' Used as a percentage: with F0's client area at 1000 by 700, Xl becomes 100 and Yl 70,
        ' and the form gets 800 by 560, leaving a 10% margin on every side.
        DefaultWidth = 10

        ' This code is not dynamic. But it works and it is then positioned in the other routine.
        '   It also permanently stores the Height and Width if Width changes
        Xl = F0.ClientRectangle.Width * DefaultWidth / 100
        Yl = F0.ClientRectangle.Height * DefaultWidth / 100

        ' Forced to Normal so the window uses the Location and size set below rather than a
        ' minimized or maximized state.
        Me.WindowState = FormWindowState.Normal

        ' This forces an scroll bar (both horizontal and vertical) to be displayed (if necessary - automaticly generated.
        Me.AutoScroll = True

        Me.Location = New Point(Xl, Yl)
        Me.Width = F0.ClientRectangle.Width - 2 * Xl
        Me.Height = F0.ClientRectangle.Height - 2 * Yl

        ' This is new code (The same text appear in many other routines, but that will be removed later as only this code will excisist.)
        If Comp.NumSemiFinals = 1 Then
            ' Only a NumSemiFinals of 1 is treated as having Semi-Finals; any other value gets the
            ' Finals-only title, and the same test recurs throughout the form.
            Me.Text = "Configure Semi-Finals and Finals"
        Else
            Me.Text = "Configure the Finals"
        End If

        ' This code uses the Accessiblename to contain important information that changes within the routine
        ' Split the AccessibleName. It contains Several ssignificant constants.
        ' The Accessible description contains several variables that may be changed by the user
        Dim AccessibleNamePointer As String
        Dim AccessibleNameSplit() As String
        AccessibleNamePointer = Me.AccessibleName
        AccessibleNameSplit = AccessibleNamePointer.Split(",")
        ' Only the first comma-separated field is read here. Parsed by CBool, it tells Shown
        ' whether to build the default layout (True) or load Comp's stored configuration (False).
        ' The OK handler later overwrites AccessibleName with the result.
        FirstTimeLoad = CBool(AccessibleNameSplit(0))

        ' Calculate how many lines exists in respective heat in a Session.
        ReDim NumLinesSession(Comp.OssNumHeats(1))
        ' Deals the TotNumTPIs lines round-robin over the session heats, so the first heats get
        ' one extra line when the division is uneven. With 10 TPIs over 4 heats the counts are 3,
        ' 3, 2, 2. Index 0 stays unused, and the loop needs Comp.OssNumHeats(1) to be at least 1.
        Dim i2 As Integer = 0
        For i = 1 To Comp.TotNumTPIs
            i2 = i2 + 1
            NumLinesSession(i2) = NumLinesSession(i2) + 1
            If i2 = Comp.OssNumHeats(1) Then
                i2 = 0
            End If
        Next i

        ' Chr(64 + i) gives A for 1 through Z for 26; these letters name the Finals in the labels
        ' and in the snapshot file.
        For i = 1 To 26
            FinalLetter(i) = Chr(64 + i)
        Next

        ' Only the permanent controls are made here; the heat rows come from the layout that Shown
        ' builds.
        Call CreateStaticControls()
    End Sub

    ''' <summary>
    ''' Runs once the form is on screen; which layout is built depends on the FirstTimeLoad value
    ''' read in Load.
    ''' </summary>
    Private Sub frm_ConfFin_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown

        ' Startup the form with the default Semi-Final show/hide the applicable items.
        If FirstTimeLoad Then
            ' Startup the form with the default Semi-Final show/hide the applicable items.
            Call UseDefaultLayoutSFandF()
            ' UseDefaultLayoutSFandF does not show the message itself on this path, because
            ' ShowInitMsg is still False, so it is shown explicitly here.
            Call DefaultIntroMessage()

            If Comp.NumSemiFinals <> 0 Then
                If Comp.NumSemiFinals = 1 Then
                End If
            End If
        Else
            ' Set before loading so that, when the stored configuration turns out to be Default or
            ' LowerFinals, UpdateHeaderRadioButtens shows the matching intro message once; a
            ' Custom result shows none.
            ShowInitMsg = True
            Call UseExistingConfiguration()
        End If

        pnl_RadioButtonControls.Visible = True
        pnl_DynamicControls.Visible = True
        pnl_StaticControls.Visible = True

        ' Cleared only after the first layout and focus handling are complete.
        FormIsLoading = False
        lbl_Final(1).Focus()

    End Sub

    ' It is not nessecairy to make som of the controls dynamic( - created when needed) as they are always visible
    Private Sub CreateStaticControls()
        ' Three bordered, scrollable panels split the form: the radio header, the per-heat rows
        ' filled by the layout routines, and the buttons with the totals labels. PositionControls
        ' sizes and places all three.
        pnl_RadioButtonControls = New Panel
        pnl_RadioButtonControls.AutoScroll = True
        pnl_RadioButtonControls.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.Add(pnl_RadioButtonControls)

        pnl_DynamicControls = New Panel
        pnl_DynamicControls.AutoScroll = True
        pnl_DynamicControls.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.Add(pnl_DynamicControls)

        pnl_StaticControls = New Panel
        pnl_StaticControls.AutoScroll = True
        pnl_StaticControls.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.Add(pnl_StaticControls)

        lbl_Heading = New Label
        If Comp.NumSemiFinals = 1 Then
            lbl_Heading.Text = "Please specify the Semi-Finals and the Finals"
        Else
            lbl_Heading.Text = "Please specify the Finals"
        End If
        lbl_Heading.AutoSize = True
        lbl_Heading.Font = New Font("Arial", 20, FontStyle.Bold Or FontStyle.Italic)
        pnl_RadioButtonControls.Controls.Add(lbl_Heading)

        ' Default and LowerFinals share this inner panel, which makes them one mutually exclusive
        ' group. rbtn_Custom sits outside it, so checking either of them does not clear Custom,
        ' and UpdateHeaderRadioButtens clears it explicitly.
        pnl_DefaultRadioButtons = New Panel
        pnl_DefaultRadioButtons.BackColor = Me.BackColor
        pnl_RadioButtonControls.Controls.Add(pnl_DefaultRadioButtons)

        rbtn_Default = New RadioButton
        rbtn_Default.Text = "Default Configuration"
        rbtn_Default.AutoSize = True
        ' MouseDown runs before CheckedChanged, so it marks the coming change as a user click;
        ' CheckedChanged ignores changes made in code.
        AddHandler rbtn_Default.MouseDown, AddressOf hdlr_rbtn_Default_MouseDown
        AddHandler rbtn_Default.CheckedChanged, AddressOf hdlr_rbtn_Default_CheckedChanged
        pnl_DefaultRadioButtons.Controls.Add(rbtn_Default)

        If Comp.NumSemiFinals = 1 Then
            rbtn_LowerFinals = New RadioButton
            rbtn_LowerFinals.Text = "Lower Finals (IMGA) Configuration"
            rbtn_LowerFinals.AutoSize = True
            AddHandler rbtn_LowerFinals.MouseDown, AddressOf hdlr_rbtn_LowerFinals_MouseDown
            AddHandler rbtn_LowerFinals.CheckedChanged, AddressOf hdlr_rbtn_LowerFinals_CheckedChanged
            pnl_DefaultRadioButtons.Controls.Add(rbtn_LowerFinals)
        End If

        rbtn_Custom = New RadioButton
        rbtn_Custom.Text = "Custom Configuration"
        rbtn_Custom.AutoSize = True
        ' With AutoCheck off a click never checks Custom. Only UpdateHeaderRadioButtens sets it,
        ' and the MouseDown handler just explains when that happens.
        rbtn_Custom.AutoCheck = False
        AddHandler rbtn_Custom.MouseDown, AddressOf hdlr_rbtn_Custom_MouseDown
        AddHandler rbtn_Custom.CheckedChanged, AddressOf hdlr_rbtn_Custom_CheckedChanged
        pnl_RadioButtonControls.Controls.Add(rbtn_Custom)

        ' The Semi-Final totals label and buttons exist only when there are Semi-Finals;
        ' PositionControls and UppdateLinesUsed touch them under the same test.
        If Comp.NumSemiFinals = 1 Then
            lbl_UsedNotUsedLinesSF = New Label
            lbl_UsedNotUsedLinesSF.AutoSize = True
            pnl_StaticControls.Controls.Add(lbl_UsedNotUsedLinesSF)

            btn_AddSF = New Button
            btn_AddSF.Font = New Font(btn_AddSF.Font.FontFamily, 12, FontStyle.Regular)
            btn_AddSF.Text = "Add an additional Semi Final"
            btn_AddSF.Width = 150
            btn_AddSF.Height = 50
            AddHandler btn_AddSF.Click, AddressOf hdlr_btn_AddSF_Click
            pnl_StaticControls.Controls.Add(btn_AddSF)

            btn_DelSF = New Button
            btn_DelSF.Font = New Font(btn_DelSF.Font.FontFamily, 12, FontStyle.Regular)
            btn_DelSF.Text = "Remove the last Semi Final"
            btn_DelSF.Width = 150
            btn_DelSF.Height = 50
            AddHandler btn_DelSF.Click, AddressOf hdlr_btn_DelSF_Click
            pnl_StaticControls.Controls.Add(btn_DelSF)
        End If

        lbl_UsedNotUsedLinesFinal = New Label
        lbl_UsedNotUsedLinesFinal.Text = "Used/Not Used Lines: "
        lbl_UsedNotUsedLinesFinal.AutoSize = True
        pnl_StaticControls.Controls.Add(lbl_UsedNotUsedLinesFinal)

        btn_AddFinal = New Button
        btn_AddFinal.Font = New Font(btn_AddFinal.Font.FontFamily, 12, FontStyle.Regular)
        btn_AddFinal.Text = "Add an additional Final"
        btn_AddFinal.Width = 150
        btn_AddFinal.Height = 50
        AddHandler btn_AddFinal.Click, AddressOf hdlr_btn_AddFinal_Click
        pnl_StaticControls.Controls.Add(btn_AddFinal)

        btn_DelFinal = New Button
        btn_DelFinal.Font = New Font(btn_DelFinal.Font.FontFamily, 12, FontStyle.Regular)
        btn_DelFinal.Text = "Remove the last Final"
        btn_DelFinal.Width = 150
        btn_DelFinal.Height = 50
        AddHandler btn_DelFinal.Click, AddressOf hdlr_btn_DelFinal_Click
        pnl_StaticControls.Controls.Add(btn_DelFinal)

        btn_OK = New Button
        btn_OK.Font = New Font(btn_OK.Font.FontFamily, 14, FontStyle.Regular)
        btn_OK.Text = "OK"
        btn_OK.Width = 100
        btn_OK.Height = 50
        AddHandler btn_OK.Click, AddressOf hdlr_btn_OK_Click
        pnl_StaticControls.Controls.Add(btn_OK)

        btn_Cancel = New Button
        btn_Cancel.Font = New Font(btn_Cancel.Font.FontFamily, 14, FontStyle.Regular)
        btn_Cancel.Text = "Cancel"
        btn_Cancel.Width = 100
        btn_Cancel.Height = 50
        AddHandler btn_Cancel.Click, AddressOf hdlr_btn_Cancel_Click
        pnl_StaticControls.Controls.Add(btn_Cancel)
    End Sub

    ''' <summary>
    ''' Rebuilds the Final rows from the session heat distribution. Existing rows are hidden first,
    ''' then AddOneFinal shows again or creates one row per session heat, so any rows beyond the new
    ''' count stay hidden.
    ''' </summary>
    Private Sub CreateDynamicControlsFinalsOnly()
        Dim heat As Integer

        ' Start by creating the basic (default) number of heats and lines
        NewNumHeatsF = Comp.OssNumHeats(1)
        ReDim NewNumLinesF(NewNumHeatsF)
        For heat = 1 To NewNumHeatsF
            NewNumLinesF(heat) = NumLinesSession(heat)
        Next

        ' Hiding rather than disposing keeps the controls in the arrays, so AddOneFinal takes its
        ' Visible path for heats that already have a row.
        If lbl_Final IsNot Nothing Then
            For heat = 1 To lbl_Final.GetUpperBound(0)
                lbl_Final(heat).Visible = False
            Next
        End If

        If cbox_Final IsNot Nothing Then
            For heat = 1 To cbox_Final.GetUpperBound(0)
                cbox_Final(heat).Visible = False
            Next
        End If

        ' Start creating the actual controls
        For heat = 1 To NewNumHeatsF
            Call AddOneFinal(heat)
            cbox_Final(heat).Text = CStr(NewNumLinesF(heat))
        Next

        ' Totals are recounted before positioning, because the auto-sized totals label's width
        ' feeds into the layout.
        Call UppdateLinesUsed()
        ' Has to be verodden else buttons may be off location
        Call PositionControls(True)
        Call DumpSnapShot("ConfigChange")
        lbl_Final(1).Focus()
    End Sub

    ' Do not use this - it will create ghost texts and the recalculation CAN be in a loop that occers only when the window is resized but not much
    Private Sub PositionControlsOLD(ByVal RePosButtons As Boolean)
        Dim YLoc As Integer
        Dim YLocMax As Integer   ' Should be the Full Height of the program
        Dim YDiff As Integer
        Dim RS, RF As Integer
        Dim CbS, CbF As Integer
        Dim heat As Integer

        Dim Y0, YFAddY As Integer

        ' Column X positions: with Semi-Finals, their labels and combos sit at 20 and 120 and the
        ' Finals shift to 320 and 420; without Semi-Finals, the Finals take the first columns.
        If Comp.NumSemiFinals = 1 Then
            RS = 20   'row where heats is define
            CbS = 120 'row where number line is define
            RF = 320   'row where heats is define
            CbF = 420   'row number line is define
        Else
            RF = 20   'row where heats is define
            CbF = 120 'row where number line is define
        End If

        YLoc = 20   ' Top = 0,  First row starts 40. Varible for All locations
        YFAddY = 40   'Y location (Appearance) when creating /recreating the row
        Y0 = 0

        lbl_Heading.Location = New Point(20, 20)
        rbtn_Default.Location = New Point(RS, 10)
        pnl_DefaultRadioButtons.Location = New Point(20, 65)
        pnl_DefaultRadioButtons.Height = 40
        If Comp.NumSemiFinals = 1 Then
            rbtn_LowerFinals.Location = New Point(rbtn_Default.Location.X + rbtn_Default.Width + 30, 10)
            pnl_DefaultRadioButtons.Width = 30 + rbtn_Default.Width + 30 + rbtn_LowerFinals.Width + 30 + rbtn_LowerFinals.Width + 30
            rbtn_Custom.Location = New Point(pnl_DefaultRadioButtons.Location.X + pnl_DefaultRadioButtons.Width + 30, 5)
        Else
            pnl_DefaultRadioButtons.Width = 30 + rbtn_Default.Width + 30
            rbtn_Custom.Location = New Point(pnl_DefaultRadioButtons.Location.X + pnl_DefaultRadioButtons.Width + 30, 5)
        End If


        ' Rows are stacked 40 pixels apart from Y 20, so heat 3 sits at 20 + 3 * 40 - 40 = 100.
        If Comp.NumSemiFinals = 1 Then
            For heat = 1 To NewNumHeatsSF
                lbl_SF(heat).Location = New Point(RS, YLoc + heat * YFAddY - YFAddY)
                cbox_SF(heat).Location = New Point(CbS, YLoc + heat * YFAddY - YFAddY)
                If Y0 < YLoc + heat * YFAddY - YFAddY Then
                    Y0 = YLoc + heat * YFAddY - YFAddY
                End If
            Next
        End If

        For heat = 1 To NewNumHeatsF
            lbl_Final(heat).Location = New Point(RF, YLoc + heat * YFAddY - YFAddY)
            cbox_Final(heat).Location = New Point(CbF, YLoc + heat * YFAddY - YFAddY)
            If Y0 < YLoc + heat * YFAddY - YFAddY Then
                Y0 = YLoc + heat * YFAddY - YFAddY
            End If
        Next

        ' This have to be placed furthest down as otherwise YLoc from above isn't correct
        btn_OK.Location = New Point(100, Me.ClientRectangle.Height - 20 - btn_OK.Height)
        btn_Cancel.Location = New Point(300, Me.ClientRectangle.Height - 20 - btn_Cancel.Height)

        ' The buttons and totals labels are stacked upward from OK and Cancel, each placed 20
        ' pixels above the control below it, starting 20 pixels above the bottom of the form's
        ' client area.
        If Comp.NumSemiFinals = 1 Then
            btn_AddSF.Location = New Point(RS, btn_OK.Location.Y - 20 - btn_AddSF.Height)
        End If
        btn_AddFinal.Location = New Point(RF, btn_OK.Location.Y - 20 - btn_AddFinal.Height)
        If Comp.NumSemiFinals = 1 Then
            btn_DelSF.Location = New Point(RS, btn_AddSF.Location.Y - 20 - btn_DelSF.Height)
        End If
        btn_DelFinal.Location = New Point(RF, btn_AddFinal.Location.Y - 20 - btn_DelFinal.Height)
        If Comp.NumSemiFinals = 1 Then
            lbl_UsedNotUsedLinesSF.Location = New Point(RS, btn_DelFinal.Location.Y - 20 - lbl_UsedNotUsedLinesSF.Height)
        End If
        lbl_UsedNotUsedLinesFinal.Location = New Point(RF, btn_DelFinal.Location.Y - 20 - lbl_UsedNotUsedLinesFinal.Height)
        YDiff = Me.ClientRectangle.Height - lbl_UsedNotUsedLinesFinal.Location.Y + 20

        pnl_DynamicControls.Location = New Point(20, YLocMax)
        pnl_DynamicControls.Width = 500
        pnl_DynamicControls.Height = Me.ClientRectangle.Height - YLocMax - YDiff

    End Sub

    ' Position all controls depending on what Control is being addressed
    Private Sub PositionControls(ByVal RePosButtons As Boolean)
        Dim DefaultBtnW As Integer
        Dim YLoc As Integer
        Dim YDiff As Integer
        ' Determine positions.
        Dim RS, RF As Integer
        Dim CbS, CbF As Integer
        Dim heat As Integer

        Dim YFAddY As Integer
        Dim X0, XL, XL2 As Integer
        Dim y0 As Integer

        Dim YLable, YSep As Integer
        Dim YDynamic, XDynamic, YStatic, XStatic As Integer
        Dim DefaultHeight, DefaultDynamicWidth, DefaultStaticWidth As Integer

        '   +------------------------------------------------------+
        '   |     D E F I N I T I O N S   O F   V A L U E S         |
        '   |  What in the program to be Positioned, Spaced, etc   |
        '   |  It indicates positions and distance between items   |
        '   +------------------------------------------------------+

        DefaultBtnW = 30
        YLable = 40
        XL = 20     'XL (L = Location)= X2arameters (Not in pixel but in %) where Controls start
        YSep = 20   'Sep = Separate (between controls)

        ' Column X positions in the row panel: with Semi-Finals, they take 20 (label) and 120
        ' (combo) and the Finals take 320 and 420; otherwise the Finals use 20 and 120.
        If Comp.NumSemiFinals = 1 Then
            RS = 20   'row where heats is define
            CbS = 120 'row where number line is define
            RF = 320   'row where heats is define
            CbF = 420   'row number line is define
        Else
            RF = 20   'row where heats is define
            CbF = 120 'row where number line is define
        End If

        ' Row Y positions start at 20 and step 40 per heat.
        YLoc = 20         ' Top = 0,  First row starts 40. Varible for All locations
        YFAddY = 40   'Y location (Appearance) when creating /recreating the row
        y0 = 0

        ' Percentages of the client area: the radio panel takes 30% of the height, and the row and
        ' button panels each take half the width and 70% of the height.
        DefaultHeight = 30
        ' These three may be altered depending on screen size
        YDynamic = 70
        DefaultDynamicWidth = 50
        DefaultStaticWidth = 50

        ' It performans the same resize on each heat regardless if Location is altered
        '' Resize Dynamic and Static Panels so there is always space for the text Inforamtion Box
        pnl_RadioButtonControls.Width = Me.ClientRectangle.Width
        ' With an 800 by 600 client area, the radio panel is 800 by 180, the row panel 400 by 420
        ' at (0, 180), and the button panel 400 by 420 at (400, 180). Results are rounded to whole
        ' pixels on assignment.
        pnl_RadioButtonControls.Height = Me.ClientRectangle.Height * (DefaultHeight / 100)
        pnl_DynamicControls.Width = Me.ClientRectangle.Width * (DefaultDynamicWidth / 100)
        pnl_DynamicControls.Height = Me.ClientRectangle.Height * (YDynamic / 100)
        pnl_StaticControls.Width = Me.ClientRectangle.Width * (DefaultStaticWidth / 100)
        pnl_StaticControls.Height = Me.ClientRectangle.Height * (YDynamic / 100)

        pnl_RadioButtonControls.Location = New Point(0, 0)

        pnl_DynamicControls.Location = New Point(0, pnl_RadioButtonControls.Location.Y + pnl_RadioButtonControls.Height)
        pnl_StaticControls.Location = New Point(pnl_DynamicControls.Location.X + pnl_DynamicControls.Width, pnl_RadioButtonControls.Location.Y + pnl_RadioButtonControls.Height)

        lbl_Heading.Location = New Point(20, 20)
        ' The radio group panel sits 40 pixels below the heading, whose auto-sized height depends
        ' on its 20-point font.
        pnl_DefaultRadioButtons.Location = New Point(0, lbl_Heading.Location.Y + lbl_Heading.Height + 40)
        ' The group's width is the radio buttons' widths plus 30-pixel gaps, so the Custom button
        ' placed after it moves when a selected button's bold italic font widens that button.
        If Comp.NumSemiFinals = 0 Then
            rbtn_Default.Location = New Point(20, 10)
            pnl_DefaultRadioButtons.Width = 30 + rbtn_Default.Width + 30
            pnl_DefaultRadioButtons.Height = 40
        ElseIf Comp.NumSemiFinals = 1 Then
            rbtn_Default.Location = New Point(10, 10)
            rbtn_LowerFinals.Location = New Point(rbtn_Default.Location.X + rbtn_Default.Width + 30, 10)
            pnl_DefaultRadioButtons.Width = 30 + rbtn_Default.Width + 30 + rbtn_LowerFinals.Width + 30
            pnl_DefaultRadioButtons.Height = 40
        End If
        rbtn_Custom.Location = New Point(pnl_DefaultRadioButtons.Location.X + pnl_DefaultRadioButtons.Width + 30, pnl_DefaultRadioButtons.Location.Y + 10)

        ' Heat n goes at Y = 20 + (n - 1) * 40, so heat 1 is at 20 and heat 3 at 100. These
        ' positions are relative to the row panel's scrolled view, so they are only correct while
        ' the panel is scrolled to the top, as the Add and Remove handlers arrange before calling
        ' this.
        If Comp.NumSemiFinals = 1 Then
            For heat = 1 To NewNumHeatsSF
                lbl_SF(heat).Location = New Point(RS, YLoc + heat * YFAddY - YFAddY)
                cbox_SF(heat).Location = New Point(CbS, YLoc + heat * YFAddY - YFAddY)
                If y0 < YLoc + heat * YFAddY - YFAddY Then
                    y0 = YLoc + heat * YFAddY - YFAddY
                End If
            Next
        End If

        For heat = 1 To NewNumHeatsF
            lbl_Final(heat).Location = New Point(RF, YLoc + heat * YFAddY - YFAddY)
            cbox_Final(heat).Location = New Point(CbF, YLoc + heat * YFAddY - YFAddY)
            If y0 < YLoc + heat * YFAddY - YFAddY Then
                y0 = YLoc + heat * YFAddY - YFAddY
            End If
        Next

        ' In the button panel the Add buttons go on the first row at Y 20, the Remove buttons 50
        ' pixels below them (Y 120 for 50-pixel buttons), then the totals labels, and then OK and
        ' Cancel, each row 50 below the one above. With Semi-Finals, the Final column starts 100
        ' pixels right of the 150-pixel Semi-Final button, at X 270.
        If Comp.NumSemiFinals = 0 Then
            btn_AddFinal.Location = New Point(20, 20)
        ElseIf Comp.NumSemiFinals = 1 Then
            btn_AddSF.Location = New Point(20, 20)
            btn_AddFinal.Location = New Point(btn_AddSF.Location.X + btn_AddSF.Width + 100, btn_AddSF.Location.Y)
        End If

        If Comp.NumSemiFinals = 0 Then
            btn_DelFinal.Location = New Point(20, btn_AddFinal.Location.Y + btn_AddFinal.Height + 50)
        ElseIf Comp.NumSemiFinals = 1 Then
            btn_DelSF.Location = New Point(20, btn_AddSF.Location.Y + btn_AddSF.Height + 50)
            btn_DelFinal.Location = New Point(btn_DelSF.Location.X + btn_DelSF.Width + 100, btn_DelSF.Location.Y)
        End If

        If Comp.NumSemiFinals = 0 Then
            lbl_UsedNotUsedLinesFinal.Location = New Point(20, btn_DelFinal.Location.Y + btn_DelFinal.Height + 50)
        ElseIf Comp.NumSemiFinals = 1 Then
            lbl_UsedNotUsedLinesSF.Location = New Point(20, btn_DelSF.Location.Y + btn_DelSF.Height + 50)
            ' The Final totals label follows the auto-sized Semi-Final label, so UppdateLinesUsed
            ' must set that label's text before this runs.
            lbl_UsedNotUsedLinesFinal.Location = New Point(lbl_UsedNotUsedLinesSF.Location.X + lbl_UsedNotUsedLinesSF.Width + 30, lbl_UsedNotUsedLinesSF.Location.Y)
        End If
        btn_OK.Location = New Point(20, lbl_UsedNotUsedLinesFinal.Location.Y + lbl_UsedNotUsedLinesFinal.Height + 50)
        btn_Cancel.Location = New Point(btn_OK.Location.X + btn_OK.Width + 100, lbl_UsedNotUsedLinesFinal.Location.Y + lbl_UsedNotUsedLinesFinal.Height + 50)

        YDiff = Me.ClientRectangle.Height - lbl_UsedNotUsedLinesFinal.Location.Y + 20
    End Sub

    ''' <summary>
    ''' Selects and highlights one of the three radio buttons. An explicit Default or LowerFinals
    ''' comes from the layout routines; an empty argument derives the choice from the current
    ''' counts, which needs UppdateLinesUsed to have refreshed TotNumLinesF first.
    ''' </summary>
    Private Sub UpdateHeaderRadioButtens(ByVal useThis As String)
        If useThis = "" Then
            ' Without Semi-Finals only the Final total matters: it is Default when that total
            ' equals TotNumTPIs, and Custom when it is lower or higher.
            If Comp.NumSemiFinals = 0 Then
                If TotNumLinesF = Comp.TotNumTPIs Then
                    useThis = "Default"
                ElseIf TotNumLinesF < Comp.TotNumTPIs Then
                    useThis = "Custom"
                Else
                    useThis = "Custom"
                End If
            ElseIf Comp.NumSemiFinals = 1 Then
                ' NewLowerFinals is set to true automatically when needed dependant on Selected od Deselects Lower Finals Radio button and numbers of lines && heats in the Senmi-Finals and Finals
                If NewLowerFinals Then
                    useThis = "LowerFinals"
                ElseIf NewNumHeatsSF = 2 And NewNumHeatsF = 1 Then
                    ' Two Semi-Finals and one Final count as Default either when both Semi-Finals
                    ' match the A-Final or when all three equal the first two session heats. With
                    ' session heats 4, 3, 3, counts of 4 and 3 with an A-Final of 4 fail the first
                    ' test but pass the second.
                    If (NewNumLinesSF(1) = NewNumLinesF(1) And NewNumLinesSF(2) = NewNumLinesF(1)) Or IsSessionDefaultSF() Then
                        useThis = "Default"
                    Else
                        useThis = "Custom"
                    End If
                Else
                    useThis = "Custom"
                End If
            End If
        End If

        ' The selected button is drawn red in bold italic and the others black and regular, all in
        ' rbtn_Default's font family and size.
        If useThis = "Default" Then
            SelectedConfiguration = "Default"
            ' Setting Checked in code raises CheckedChanged, and that handler does nothing unless
            ' the matching WasClicked flag is set.
            rbtn_Default.Checked = True
            rbtn_Default.ForeColor = Color.Red
            rbtn_Default.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Bold Or FontStyle.Italic)
            If Comp.NumSemiFinals = 1 Then
                rbtn_LowerFinals.ForeColor = Color.Black
                rbtn_LowerFinals.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Regular)
            End If
            rbtn_Custom.ForeColor = Color.Black
            rbtn_Custom.Checked = False
            rbtn_Custom.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Regular)
            ' ShowInitMsg is True only after a radio click or when a stored configuration is
            ' reopened, and the message routine clears it, so the intro appears once per such
            ' event.
            If ShowInitMsg Then
                Call DefaultIntroMessage()
            End If
        ElseIf useThis = "LowerFinals" Then
            SelectedConfiguration = "LowerFinals"
            rbtn_Default.ForeColor = Color.Black
            rbtn_Default.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Regular)
            rbtn_LowerFinals.Checked = True
            rbtn_LowerFinals.ForeColor = Color.Red
            rbtn_LowerFinals.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Bold Or FontStyle.Italic)
            rbtn_Custom.ForeColor = Color.Black
            rbtn_Custom.Checked = False
            rbtn_Custom.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Regular)
            If ShowInitMsg Then
                Call LowerFinalsIntroMessage()
            End If
        ElseIf useThis = "Custom" Then
            ' Custom is in a separate container, so the other two buttons must be unchecked by
            ' hand.
            rbtn_Default.Checked = False
            rbtn_Default.ForeColor = Color.Black
            rbtn_Default.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Regular)
            If Comp.NumSemiFinals = 1 Then
                rbtn_LowerFinals.Checked = False
                rbtn_LowerFinals.ForeColor = Color.Black
                rbtn_LowerFinals.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Regular)
            End If
            ' Checking Custom raises its CheckedChanged, and that handler is what sets
            ' SelectedConfiguration to Custom; this branch does not set it directly.
            rbtn_Custom.Checked = True
            rbtn_Custom.ForeColor = Color.Red
            rbtn_Custom.Font = New Font(rbtn_Default.Font.FontFamily, rbtn_Default.Font.Size, FontStyle.Bold Or FontStyle.Italic)
        ElseIf tpAutoTest Then
            MsgBox("error: Invalied Configuration Type = " & useThis)
        End If
    End Sub

    ''' <summary>
    ''' True when two semi-finals and one final hold the counts that UseDefaultLayoutSFandF builds.
    ''' </summary>
    Private Function IsSessionDefaultSF() As Boolean
        ' Needs at least two session heats. The three comparisons below are joined with And, which
        ' evaluates all of them, so both callers only use this when NewNumLinesSF has an index 2.
        If NumLinesSession.GetUpperBound(0) < 2 Then
            Return False
        End If
        Return NewNumLinesSF(1) = NumLinesSession(1) And NewNumLinesSF(2) = NumLinesSession(2) And NewNumLinesF(1) = NumLinesSession(1)
    End Function

    ''' <summary>
    ''' Marks the coming CheckedChanged as a user action and arms the intro message.
    ''' </summary>
    Private Sub hdlr_rbtn_Default_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        rbtn_DefaultWasClicked = True
        ShowInitMsg = True
    End Sub

    ''' <summary>
    ''' Acts only on a click that checks the button. The flag is cleared first, so any
    ''' CheckedChanged raised while the layout is rebuilt is ignored.
    ''' </summary>
    Private Sub hdlr_rbtn_Default_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        If Not rbtn_DefaultWasClicked Then
            Exit Sub
        End If
        rbtn_DefaultWasClicked = False
        ' Clicking an already checked button raises no CheckedChanged, so in that case the flag
        ' stays set until the next change.
        If Not rbtn_Default.Checked Then
            Exit Sub
        End If

        Call UseDefaultLayoutSFandF()
        Me.Refresh()
        ' Usually False by now, because UpdateHeaderRadioButtens has already shown the message and
        ' cleared the flag.
        If ShowInitMsg Then
            DefaultIntroMessage()
        End If
    End Sub

    ''' <summary>
    ''' Builds the default layout from NumLinesSession. With Semi-Finals there are two Semi-Finals
    ''' holding session heats 1 and 2 and a single A-Final holding session heat 1; without them
    ''' there is one Final per session heat. For 10 TPIs over 4 heats (3, 3, 2, 2) that gives
    ''' Semi-Finals of 3 and 3 and an A-Final of 3.
    ''' </summary>
    Private Sub UseDefaultLayoutSFandF()
        Dim heat As Integer
        Dim TurnOn As Boolean
        ' Cleared so the Text assignments below are not taken by the combo handlers as user edits.
        ComboBoxExecuteCode = False
        SelectedConfiguration = "Default"
        LastUsedConfiguration = SelectedConfiguration
        If Comp.NumSemiFinals = 1 Then
            NewLowerFinals = False
            NewNumHeatsSF = 2
            ReDim NewNumLinesSF(NewNumHeatsSF)
            NewNumLinesSF(1) = NumLinesSession(1)
            NewNumLinesSF(2) = NumLinesSession(2)
            If lbl_SF IsNot Nothing Then
                ' Rows are removed from the highest heat down, because each DelOneSF shrinks the
                ' arrays to the deleted index minus one.
                For heat = lbl_SF.GetUpperBound(0) To 1 Step -1
                    Call DelOneSF(heat)
                Next
            End If

            For heat = 1 To NewNumHeatsSF
                Call AddOneSF(heat)
                NewNumLinesSF(heat) = NumLinesSession(heat)
                cbox_SF(heat).Text = CStr(NumLinesSession(heat))
            Next

            ' The Semi-Final count may be changed again in this layout; the LowerFinals layout
            ' disables these buttons.
            btn_AddSF.Enabled = True
            btn_DelSF.Enabled = True
        End If

        If Comp.NumSemiFinals = 0 Then
            NewNumHeatsF = Comp.OssNumHeats(1)
            ReDim NewNumLinesF(NewNumHeatsF)
            For heat = 1 To NewNumHeatsF
                NewNumLinesF(heat) = NumLinesSession(heat)
            Next
        ElseIf Comp.NumSemiFinals = 1 Then
            NewNumHeatsF = 1
            ReDim NewNumLinesF(NewNumHeatsF)
            NewNumLinesF(1) = NumLinesSession(1)
        End If

        If lbl_Final IsNot Nothing Then
            For heat = lbl_Final.GetUpperBound(0) To 1 Step -1
                Call DelOneFinal(heat)
            Next
        End If

        For heat = 1 To NewNumHeatsF
            Call AddOneFinal(heat)
            NewNumLinesF(heat) = NumLinesSession(heat)
            cbox_Final(heat).Text = CStr(NumLinesSession(heat))
        Next

        ' Order matters: the totals come first because the header and the label widths read them,
        ' then the header because its fonts change button widths, then the positions.
        Call UppdateLinesUsed()
        Call UpdateHeaderRadioButtens("Default")
        Call PositionControls(True)
        Call DumpSnapShot("ConfigChange")
        lbl_Final(1).Focus()
    End Sub

    ''' <summary>
    ''' Shows frm_MsgBox modally with the key Default in its AccessibleName, then clears ShowInitMsg
    ''' so later calls in the same chain stay quiet.
    ''' </summary>
    Private Sub DefaultIntroMessage()
        Dim msgForm As New frm_MsgBox
        msgForm.AccessibleName = "Default"
        msgForm.ShowDialog()
        msgForm.Dispose()
        ShowInitMsg = False
    End Sub

    ''' <summary>
    ''' Marks the coming CheckedChanged as a user action and arms the intro message.
    ''' </summary>
    Private Sub hdlr_rbtn_LowerFinals_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        rbtn_LowerFinalsWasClicked = True
        ShowInitMsg = True
    End Sub

    ''' <summary>
    ''' Mirrors the Default handler: only a user click that checks the button rebuilds the layout.
    ''' </summary>
    Private Sub hdlr_rbtn_LowerFinals_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        If Not rbtn_LowerFinalsWasClicked Then
            Exit Sub
        End If
        rbtn_LowerFinalsWasClicked = False
        If Not rbtn_LowerFinals.Checked Then
            Exit Sub
        End If

        Call UseLowerFinalsLayout()
        Me.Refresh()
        If ShowInitMsg Then
            LowerFinalsIntroMessage()
        End If
    End Sub

    ''' <summary>
    ''' Builds the LowerFinals layout. Exactly two Semi-Finals and the A and B Finals all get
    ''' session heat 1's count, and the Finals from C onward get their own session heat counts. It
    ''' needs at least two session heats and the Semi-Final controls, which exist only when
    ''' Comp.NumSemiFinals is 1, the same test under which rbtn_LowerFinals is created.
    ''' </summary>
    Private Sub UseLowerFinalsLayout()
        Dim heat As Integer
        ComboBoxExecuteCode = False
        SelectedConfiguration = "LowerFinals"
        LastUsedConfiguration = SelectedConfiguration
        NewLowerFinals = True
        NewNumHeatsSF = 2
        ReDim NewNumLinesSF(NewNumHeatsSF)
        NewNumLinesSF(1) = NumLinesSession(1)
        NewNumLinesSF(2) = NumLinesSession(2)
        If lbl_SF IsNot Nothing Then
            For heat = lbl_SF.GetUpperBound(0) To 1 Step -1
                Call DelOneSF(heat)
            Next
        End If

        ' Both Semi-Finals take session heat 1's count, overwriting the heat 2 value set just
        ' above.
        For heat = 1 To NewNumHeatsSF
            Call AddOneSF(heat)
            NewNumLinesSF(heat) = NumLinesSession(1)
            cbox_SF(heat).Text = CStr(NumLinesSession(1))
        Next

        NewNumHeatsF = Comp.OssNumHeats(1)
        ReDim NewNumLinesF(NewNumHeatsF)
        For heat = 1 To NewNumHeatsF
            NewNumLinesF(heat) = NumLinesSession(heat)
        Next

        If lbl_Final IsNot Nothing Then
            For heat = lbl_Final.GetUpperBound(0) To 1 Step -1
                Call DelOneFinal(heat)
            Next
        End If

        For heat = 1 To NewNumHeatsF
            Call AddOneFinal(heat)
            ' The B-Final combo is locked; its count follows the A-Final through the Final combo
            ' handler.
            If heat = 2 Then
                cbox_Final(heat).Enabled = False
            End If
        Next

        NewNumLinesF(1) = NumLinesSession(1)
        cbox_Final(1).Text = CStr(NumLinesSession(1))
        NewNumLinesF(2) = NumLinesSession(1)
        cbox_Final(2).Text = CStr(NumLinesSession(1))
        For heat = 3 To NewNumHeatsF
            NewNumLinesF(heat) = NumLinesSession(heat)
            cbox_Final(heat).Text = CStr(NumLinesSession(heat))
        Next

        ' When session heat 2 had one line fewer than heat 1, the B-Final now holds one line more
        ' than its session heat, so the last Final gives one up to keep the total at TotNumTPIs.
        ' With 9 TPIs over 4 heats (3, 2, 2, 2), the Finals start as 3, 3, 2, 2 = 10 and become 3,
        ' 3, 2, 1 = 9.
        If NumLinesSession(2) = NewNumLinesF(2) - 1 Then
            NewNumLinesF(NewNumHeatsF) = NewNumLinesF(NewNumHeatsF) - 1
            cbox_Final(NewNumHeatsF).Text = CStr(NewNumLinesF(NewNumHeatsF))
        End If

        ' The Semi-Final count stays fixed at two in this layout.
        btn_AddSF.Enabled = False
        btn_DelSF.Enabled = False

        Call UppdateLinesUsed()
        Call UpdateHeaderRadioButtens("LowerFinals")
        Call PositionControls(True)       ' Reset positions on controls
        Call DumpSnapShot("ConfigChange")
        lbl_Final(1).Focus()
    End Sub

    ''' <summary>
    ''' Same as DefaultIntroMessage but passes the key LowerFinals.
    ''' </summary>
    Private Sub LowerFinalsIntroMessage()
        Dim msgForm As New frm_MsgBox
        msgForm.AccessibleName = "LowerFinals"
        msgForm.ShowDialog()
        msgForm.Dispose()
        ShowInitMsg = False
    End Sub

    ''' <summary>
    ''' Custom cannot be selected by clicking because AutoCheck is off; instead a click explains
    ''' when it gets selected or cleared, depending on its current state.
    ''' </summary>
    Private Sub hdlr_rbtn_Custom_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim msg As String
        Dim Cap As String
        Cap = "Custom Configuration is Read Only"
        If rbtn_Custom.Checked Then
            If Comp.NumSemiFinals = 0 Then
                msg = "This option will be deselected if you select Default Configuration."
            ElseIf Comp.NumSemiFinals = 1 Then
                msg = "This option will be deselected if you select Default Configuration or LowerFinals (IMGA) Configuration."
            End If
        Else
            If Comp.NumSemiFinals = 0 Then
                msg = "This option will be selected if you modify the Default Configuration."
            ElseIf Comp.NumSemiFinals = 1 Then
                msg = "This option will be selected if you modify the Default Configuration."
            End If
        End If
        MessageBox.Show(msg, Cap, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub

    ''' <summary>
    ''' Fires when UpdateHeaderRadioButtens checks Custom; this is where SelectedConfiguration
    ''' becomes Custom.
    ''' </summary>
    Private Sub hdlr_rbtn_Custom_CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        If rbtn_Custom.Checked Then
            SelectedConfiguration = "Custom"
        End If
    End Sub

    ''' <summary>
    ''' Loads the stored configuration: Semi-Final heats from Comp's FirstSemiFinal entry and Final
    ''' heats from its FirstFinal entry, each with its line counts. UpdateHeaderRadioButtens then
    ''' decides which radio button the result matches.
    ''' </summary>
    Private Sub UseExistingConfiguration()
        Dim heat As Integer
        Dim TurnOn As Boolean

        If Comp.NumSemiFinals = 1 Then
            ' Comp's stored flag alone makes the header LowerFinals, before any count is compared.
            NewLowerFinals = Comp.LowerFinals
            NewNumHeatsSF = Comp.OssNumHeats(Comp.FirstSemiFinal)
            ReDim NewNumLinesSF(NewNumHeatsSF)
            If lbl_SF IsNot Nothing Then
                For heat = lbl_SF.GetUpperBound(0) To 1 Step -1
                    Call DelOneSF(heat)
                Next
            End If

            For heat = 1 To NewNumHeatsSF
                Call AddOneSF(heat)
                NewNumLinesSF(heat) = Comp.OssNumLines(Comp.FirstSemiFinal, heat)
                cbox_SF(heat).Text = CStr(Comp.OssNumLines(Comp.FirstSemiFinal, heat))
            Next
        End If

        NewNumHeatsF = Comp.OssNumHeats(Comp.FirstFinal)
        ReDim NewNumLinesF(NewNumHeatsF)
        If lbl_Final IsNot Nothing Then
            For heat = lbl_Final.GetUpperBound(0) To 1 Step -1
                Call DelOneFinal(heat)
            Next
        End If

        For heat = 1 To NewNumHeatsF
            Call AddOneFinal(heat)
            NewNumLinesF(heat) = Comp.OssNumLines(Comp.FirstFinal, heat)
            cbox_Final(heat).Text = CStr(Comp.OssNumLines(Comp.FirstFinal, heat))
        Next

        Call UppdateLinesUsed()
        ' An empty argument means the header is derived from the loaded counts rather than forced.
        Call UpdateHeaderRadioButtens("")

        Call PositionControls(True)

        If Comp.NumSemiFinals = 1 Then
            ' The LowerFinals restrictions (locked B-Final and fixed Semi-Final count) are applied
            ' again here because the rows were just recreated.
            If SelectedConfiguration = "LowerFinals" Then
                cbox_Final(2).Enabled = False
                btn_AddSF.Enabled = False
                btn_DelSF.Enabled = False
            Else
                btn_AddSF.Enabled = True
                btn_DelSF.Enabled = True
            End If
        End If
        Call DumpSnapShot("ConfigChange")
        lbl_Final(1).Focus()
    End Sub

    ''' <summary>
    ''' Appends one empty Semi-Final row and keeps the row panel's scroll position.
    ''' </summary>
    Private Sub hdlr_btn_AddSF_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        ShowInitMsg = False
        ' AutoScrollPosition reads back negative offsets but is set with positive ones, hence
        ' Math.Abs when restoring. The panel is scrolled to the top first so that PositionControls
        ' places the rows at their true offsets.
        Dim InitScrollPos As Point = pnl_DynamicControls.AutoScrollPosition
        Dim InitScrollPosY As Integer = InitScrollPos.Y
        pnl_DynamicControls.AutoScrollPosition = New Point(0, 0)

        ' There can be at most one Semi-Final per TPI. The new heat starts at 0 lines with a blank
        ' combo, which the OK check rejects until a value is picked.
        If NewNumHeatsSF < Comp.TotNumTPIs Then
            NewNumHeatsSF = NewNumHeatsSF + 1
            ReDim Preserve NewNumLinesSF(NewNumHeatsSF)
            NewNumLinesSF(NewNumHeatsSF) = 0
            Call AddOneSF(NewNumHeatsSF)
            cbox_SF(NewNumHeatsSF).Text = ""
            Call UppdateLinesUsed()
            Call PositionControls(True)       ' Reset positions on controls
            Call DumpSnapShot("HeatNumChange")
            ' In LowerFinals the header is left as it is; otherwise it is derived again from the
            ' new counts.
            If SelectedConfiguration <> "LowerFinals" Then
                Call UpdateHeaderRadioButtens("")
            End If
        Else
            LineC = "Cannot Add more Semi-Finals"
            Line1 = "It is not possible to add more Semi-Finals than there are partipants." & vbNewLine
            MessageBox.Show(Line1, LineC, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        pnl_DynamicControls.AutoScrollPosition = New Point(0, Math.Abs(InitScrollPosY))
        lbl_SF(NewNumHeatsSF).Focus()
    End Sub

    ''' <summary>
    ''' Removes the highest Semi-Final row; at least one Semi-Final must remain.
    ''' </summary>
    Private Sub hdlr_btn_DelSF_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        ShowInitMsg = False
        Dim InitScrollPos As Point = pnl_DynamicControls.AutoScrollPosition
        Dim InitScrollPosY As Integer = InitScrollPos.Y
        pnl_DynamicControls.AutoScrollPosition = New Point(0, 0)

        ' Cleared before the rows change, so the combo handlers ignore any selection change raised
        ' meanwhile.
        ComboBoxExecuteCode = False
        ' The slot is zeroed and then cut off by the ReDim Preserve that shrinks the array to the
        ' new count.
        If NewNumHeatsSF > 1 Then
            Call DelOneSF(NewNumHeatsSF)
            NewNumLinesSF(NewNumHeatsSF) = 0
            NewNumHeatsSF = NewNumHeatsSF - 1
            ReDim Preserve NewNumLinesSF(NewNumHeatsSF)

            Call UppdateLinesUsed()
            Call PositionControls(False)       ' Reset positions on controls
            Call DumpSnapShot("HeatNumChange")
            If SelectedConfiguration <> "LowerFinals" Then
                Call UpdateHeaderRadioButtens("")
            End If
        Else
            LineC = "Can't remove the last Semi-Final"
            Line1 = "It is not possible to remove all the Semi-Finals." & vbNewLine
            Line2 = "At least one Semi-Final must exist for this competition."
            MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        pnl_DynamicControls.AutoScrollPosition = New Point(0, Math.Abs(InitScrollPosY))
        lbl_SF(1).Focus()
    End Sub

    ''' <summary>
    ''' Appends one Final row, lettered after the last one, and keeps the row panel's scroll
    ''' position.
    ''' </summary>
    Private Sub hdlr_btn_AddFinal_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        ShowInitMsg = False
        Dim InitScrollPos As Point = pnl_DynamicControls.AutoScrollPosition
        Dim InitScrollPosY As Integer = InitScrollPos.Y
        pnl_DynamicControls.AutoScrollPosition = New Point(0, 0)


        ' There can be at most one Final per TPI. The new Final's combo is blank and its count is
        ' 0.
        If NewNumHeatsF < Comp.TotNumTPIs Then
            NewNumHeatsF = NewNumHeatsF + 1
            ReDim Preserve NewNumLinesF(NewNumHeatsF)
            NewNumLinesF(NewNumHeatsF) = 0
            Call AddOneFinal(NewNumHeatsF)
            cbox_Final(NewNumHeatsF).Text = ""
            Call UppdateLinesUsed()
            Call PositionControls(True)       ' Reset positions on controls
            Call DumpSnapShot("HeatNumChange")
            If SelectedConfiguration <> "LowerFinals" Then
                Call UpdateHeaderRadioButtens("")
            End If

        Else
            LineC = "Cannot Add more Finals"
            Line1 = "It is not possible to add more Finals than there are partipants." & vbNewLine
            MessageBox.Show(Line1, LineC, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        pnl_DynamicControls.AutoScrollPosition = New Point(0, Math.Abs(InitScrollPosY))
        lbl_Final(NewNumHeatsF).Focus()
    End Sub

    ''' <summary>
    ''' Removes the highest Final row while keeping the scroll position.
    ''' </summary>
    Private Sub hdlr_btn_DelFinal_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        ShowInitMsg = False
        Dim InitScrollPos As Point = pnl_DynamicControls.AutoScrollPosition
        Dim InitScrollPosY As Integer = InitScrollPos.Y
        pnl_DynamicControls.AutoScrollPosition = New Point(0, 0)

        ComboBoxExecuteCode = False
        ' The A-Final (heat 1) can never be removed, so at least one Final always remains.
        If NewNumHeatsF > 1 Then
            Call DelOneFinal(NewNumHeatsF)
            NewNumLinesF(NewNumHeatsF) = 0
            NewNumHeatsF = NewNumHeatsF - 1
            ReDim Preserve NewNumLinesF(NewNumHeatsF)
            Call UppdateLinesUsed()
            Call PositionControls(False)       ' Reset positions on controls
            Call DumpSnapShot("HeatNumChange")
            If SelectedConfiguration <> "LowerFinals" Then
                Call UpdateHeaderRadioButtens("")
            End If
        Else
            LineC = "Can't remove the A-Final"
            Line1 = "It is not possible to remove all the Finals." & vbNewLine
            Line2 = "At least one Final (the A-Final) must exist for this competition."
            MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        pnl_DynamicControls.AutoScrollPosition = New Point(0, Math.Abs(InitScrollPosY))
        lbl_Final(1).Focus()
    End Sub

    ''' <summary>
    ''' Wired to both Click and KeyDown of every combo. It lets the next SelectedIndexChanged
    ''' through as a user edit, while changes made in code with the flag False are ignored.
    ''' </summary>
    Private Sub hdlr_cbox_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        ComboBoxExecuteCode = True
    End Sub

    ''' <summary>
    ''' Handles a value the user picked in a Semi-Final combo.
    ''' </summary>
    Private Sub hdlr_cbox_SF_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        If Not ComboBoxExecuteCode Then
            Exit Sub
        End If
        ' Cleared at once, so the Text assignments below, which raise SelectedIndexChanged on
        ' other combos, return at the gate instead of running this code again.
        ComboBoxExecuteCode = False

        ShowInitMsg = False
        Dim InitScrollPos As Point = pnl_DynamicControls.AutoScrollPosition
        Dim InitScrollPosY As Integer = InitScrollPos.Y

        Dim heat, newVal As Integer
        Dim cap, msg As String
        ' The heat index comes from the combo's Name, which AddOneSF set to its array index.
        heat = CInt(CType(Sender, ComboBox).Name)
        NewNumLinesSF(heat) = CInt(cbox_SF(heat).Text)

        ' In LowerFinals, changing either of the first two Semi-Finals sets both Semi-Finals and
        ' the A and B Finals to the new value, so picking 4 in Semi-Final 2 makes all four 4.
        If SelectedConfiguration = "LowerFinals" Then
            newVal = CInt(cbox_SF(heat).Text)
            If heat <= 2 Then
                If heat <> 1 Then
                    cbox_SF(1).Text = CStr(newVal)
                End If
                If heat <> 2 Then
                    cbox_SF(2).Text = CStr(newVal)
                End If

                cbox_Final(1).Text = CStr(newVal)
                cbox_Final(2).Text = CStr(newVal)
                NewNumLinesSF(1) = newVal
                NewNumLinesSF(2) = newVal
                NewNumLinesF(1) = newVal
                NewNumLinesF(2) = newVal

                cap = "Lines have been Synced"
                msg = "It is mandentory that the Number of Lines in the two Semi-Finals and the A & B Finals stay the same" & nl2
                msg = msg & "Number of Lines in the two Semi-Finals and the A & B Finals have therefor been synced with the new value you entered."
                MessageBox.Show(msg, cap, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

        Call UppdateLinesUsed()
        ' The header is derived again only outside LowerFinals, so a LowerFinals selection
        ' survives line edits.
        If SelectedConfiguration <> "LowerFinals" Then
            Call UpdateHeaderRadioButtens("")
        End If
        Call DumpSnapShot("LineNumChange")

        pnl_DynamicControls.AutoScrollPosition = New Point(0, Math.Abs(InitScrollPosY))
        lbl_SF(1).Focus()
    End Sub

    ''' <summary>
    ''' Handles a value the user picked in a Final combo.
    ''' </summary>
    Private Sub hdlr_cbox_Final_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        If Not ComboBoxExecuteCode Then
            Exit Sub
        End If
        ComboBoxExecuteCode = False

        ShowInitMsg = False
        Dim InitScrollPos As Point = pnl_DynamicControls.AutoScrollPosition
        Dim InitScrollPosY As Integer = InitScrollPos.Y

        Dim heat, newVal As Integer
        Dim cap, msg As String
        heat = CInt(CType(Sender, ComboBox).Name)
        NewNumLinesF(heat) = CInt(cbox_Final(heat).Text)

        If SelectedConfiguration = "LowerFinals" Then
            ' Only a change to the A-Final is synced, since the B-Final combo is locked; the value
            ' is copied to both Semi-Finals and the B-Final.
            If rbtn_LowerFinals.Checked Then
                newVal = CInt(cbox_Final(heat).Text)
                If heat = 1 Then
                    cbox_SF(1).Text = CStr(newVal)
                    NewNumLinesSF(1) = newVal
                    cbox_SF(2).Text = CStr(newVal)
                    NewNumLinesSF(2) = newVal
                    cbox_Final(2).Text = CStr(newVal)
                    NewNumLinesF(2) = newVal

                    cap = "Lines have been Synced"
                    msg = "It is mandentory that the Number of Lines in the two Semi-Finals and the A & B Finals stay the same" & nl2
                    msg = msg & "Number of Lines in the two Semi-Finals and the A & B Finals have therefor been synced with the new value you entered."
                    MessageBox.Show(msg, cap, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If

        Call UppdateLinesUsed()
        If SelectedConfiguration <> "LowerFinals" Then
            Call UpdateHeaderRadioButtens("")
        End If
        Call DumpSnapShot("LineNumChange")

        pnl_DynamicControls.AutoScrollPosition = New Point(0, Math.Abs(InitScrollPosY))
        lbl_Final(1).Focus()
    End Sub

    ''' <summary>
    ''' Shows heat Y's label and combo, creating them when missing. Each Try uses the exception from
    ''' indexing past the array end, or from a Nothing array, as the test for "not yet created", and
    ''' the Catch grows the array to Y with ReDim Preserve. Callers add heats in ascending order, so
    ''' the array grows one slot at a time.
    ''' </summary>
    Private Sub AddOneSF(ByVal Y As Integer)
        Try     ' label exist but must be displayed
            lbl_SF(Y).Visible = True
        Catch ex As Exception  '   Label must be Created
            ReDim Preserve lbl_SF(Y)
            lbl_SF(Y) = New Label
            lbl_SF(Y).Text = "Semi Final " & Y
            pnl_DynamicControls.Controls.Add(lbl_SF(Y))
        End Try

        Try
            cbox_SF(Y).Visible = True
        Catch
            ReDim Preserve cbox_SF(Y)
            cbox_SF(Y) = New ComboBox
            ' Name holds the heat index as text so the change handler can find the slot.
            cbox_SF(Y).Name = Y
            cbox_SF(Y).Width = 30
            cbox_SF(Y).DropDownStyle = ComboBoxStyle.DropDownList
            ' Click and KeyDown both arm ComboBoxExecuteCode, and SelectedIndexChanged then acts
            ' on the user's choice.
            AddHandler cbox_SF(Y).SelectedIndexChanged, AddressOf hdlr_cbox_SF_SelectedIndexChanged
            AddHandler cbox_SF(Y).Click, AddressOf hdlr_cbox_Click
            AddHandler cbox_SF(Y).KeyDown, AddressOf hdlr_cbox_Click

            pnl_DynamicControls.Controls.Add(cbox_SF(Y))

            ' The choices are 1 to GP_MaxNumLines; with DropDownList no other value can be typed.
            For i As Integer = 1 To GP_MaxNumLines
                cbox_SF(Y).Items.Add(i)
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Removes and disposes heat Y's label and combo and shrinks both arrays to Y - 1, so Y must be
    ''' the current highest heat. Callers delete only the last row or loop down from the top.
    ''' </summary>
    Private Sub DelOneSF(ByVal Y As Integer)
        pnl_DynamicControls.Controls.Remove(lbl_SF(Y))
        lbl_SF(Y).Dispose()
        lbl_SF(Y) = Nothing
        ReDim Preserve lbl_SF(Y - 1)

        pnl_DynamicControls.Controls.Remove(cbox_SF(Y))
        cbox_SF(Y).Dispose()
        cbox_SF(Y) = Nothing
        ReDim Preserve cbox_SF(Y - 1)
    End Sub

    ''' <summary>
    ''' Uses the same create-or-show scheme as AddOneSF, with labels lettered A-Final, B-Final and
    ''' so on up to Z-Final for heat 26, and ..-Final beyond that.
    ''' </summary>
    Private Sub AddOneFinal(ByVal Y As Integer)
        Dim Ffinal As String
        Try     ' Label do excist and most pnly be shown (again)
            lbl_Final(Y).Visible = True
        Catch ex As Exception  '   label does not excist and most be created
            ' FinalLetter only has entries up to 26.
            If Y <= 26 Then
                Ffinal = FinalLetter(Y)
            Else
                Ffinal = ".."
            End If
            ReDim Preserve lbl_Final(Y)
            lbl_Final(Y) = New Label
            lbl_Final(Y).Text = Ffinal & "-Final"
            pnl_DynamicControls.Controls.Add(lbl_Final(Y))
        End Try

        Try     ' cbox dos excists but must be reenabled 9and reshown)
            cbox_Final(Y).Visible = True
            ' A reused B-Final combo may still be disabled from the LowerFinals layout, so it is
            ' unlocked when shown again.
            If Y = 2 Then
                cbox_Final(Y).Enabled = True
            End If
        Catch
            ReDim Preserve cbox_Final(Y)
            cbox_Final(Y) = New ComboBox
            cbox_Final(Y).Name = Y
            cbox_Final(Y).Width = 30
            cbox_Final(Y).DropDownStyle = ComboBoxStyle.DropDownList
            AddHandler cbox_Final(Y).SelectedIndexChanged, AddressOf hdlr_cbox_Final_SelectedIndexChanged
            AddHandler cbox_Final(Y).Click, AddressOf hdlr_cbox_Click
            AddHandler cbox_Final(Y).KeyDown, AddressOf hdlr_cbox_Click

            pnl_DynamicControls.Controls.Add(cbox_Final(Y))

            ' Add extra empty line at the end to be avle to remove value to perform complete list need another way out (some nuber out od reach) 
            For i As Integer = 1 To GP_MaxNumLines
                cbox_Final(Y).Items.Add(i)
            Next
            ' The empty item exists only long enough for Text to be set to empty; once it is
            ' removed, the list again offers only 1 to GP_MaxNumLines.
            cbox_Final(Y).Items.Add("")
            cbox_Final(Y).Text = ""
            cbox_Final(Y).Items.Remove("")
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as DelOneSF: Y must be the current highest Final.
    ''' </summary>
    Private Sub DelOneFinal(ByVal Y As Integer)
        pnl_DynamicControls.Controls.Remove(lbl_Final(Y))
        lbl_Final(Y).Dispose()
        lbl_Final(Y) = Nothing
        ReDim Preserve lbl_Final(Y - 1)

        pnl_DynamicControls.Controls.Remove(cbox_Final(Y))
        cbox_Final(Y).Dispose()
        cbox_Final(Y) = Nothing
        ReDim Preserve cbox_Final(Y - 1)
    End Sub

    ''' <summary>
    ''' Totals the line counts shown in the combos, not the NewNumLines arrays, writes used and
    ''' unused lines into the totals labels and stores the sums in TotNumLinesSF and TotNumLinesF.
    ''' Unused is TotNumTPIs minus used and goes negative when too many lines are assigned: with 10
    ''' TPIs and Finals of 3, 3 and 2 the label reads Used/Not Used Lines: 8/2.
    ''' </summary>
    Private Sub UppdateLinesUsed()
        Dim NumLinesInSF, UnUcedLinesSF As Integer
        Dim heat As Integer
        Dim NumLinesInF, UnUcedLinesF As Integer

        If Comp.NumSemiFinals = 1 Then
            NumLinesInSF = 0
            For heat = 1 To NewNumHeatsSF
                NumLinesInSF = NumLinesInSF + GPC_StrToInt(CType(cbox_SF(heat), ComboBox).Text)
            Next
            UnUcedLinesSF = Comp.TotNumTPIs - NumLinesInSF
            lbl_UsedNotUsedLinesSF.Text = "Used/Not Used Lines: " & NumLinesInSF & "/" & UnUcedLinesSF & "."
            TotNumLinesSF = NumLinesInSF
        End If

        NumLinesInF = 0
        For heat = 1 To NewNumHeatsF
            NumLinesInF = NumLinesInF + GPC_StrToInt(cbox_Final(heat).Text)
        Next
        UnUcedLinesF = Comp.TotNumTPIs - NumLinesInF
        lbl_UsedNotUsedLinesFinal.Text = "Used/Not Used Lines: " & NumLinesInF & "/" & UnUcedLinesF & "."
        TotNumLinesF = NumLinesInF
    End Sub

    ''' <summary>
    ''' Only when tpAutoTest is set, writes the unsaved configuration to a new numbered text file in
    ''' spFullPrintFolderName, tagged with the reason ConfigChange, HeatNumChange or LineNumChange.
    ''' </summary>
    Private Sub DumpSnapShot(ByVal SnapType As String)
        If Not tpAutoTest Then
            Exit Sub
        End If
        Dim FileIndex As Integer
        Dim fname As String
        Dim TPIcode As String
        Dim FI As FileInfo
        Dim checkV As Boolean
        Try
            ' A failure to create the folder is only reported, and writing is still attempted.
            Directory.CreateDirectory(spFullPrintFolderName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        checkV = False
        FileIndex = 0
        Dim name As String = ""
        fname = ""

        ' Counts up from 1 until a file name is free, so earlier snapshots are kept: with files 1
        ' and 2 present, the next one is number 3. The file name is appended directly to the
        ' folder string.
        Do While checkV = False
            FileIndex = FileIndex + 1
            fname = spFullPrintFolderName & "SnapShotSpecify(Semi-)Finals " & FileIndex & ".txt"
            FI = New FileInfo(fname)
            If FI.Exists = False Then checkV = True
        Loop

        Using outfile As StreamWriter = New StreamWriter(fname)
            outfile.WriteLine("This file containes a snapshot of the current unsaved configuration of the (Semi-)Finals.")
            If SnapType = "ConfigChange" Then
                outfile.WriteLine("Reason for Dump: Configuration has changed")
            End If
            If SnapType = "HeatNumChange" Then
                outfile.WriteLine("Reason for Dump: Number of Heats have changed")
            End If
            If SnapType = "LineNumChange" Then
                outfile.WriteLine("Reason for Dump: Number of Lines have changed")
            End If
            outfile.WriteLine()
            outfile.WriteLine("Selected Configuration = " & SelectedConfiguration)

            Dim LineNum As String
            Dim heat As Integer
            If Comp.NumSemiFinals = 1 Then
                outfile.WriteLine()
                For heat = 1 To NewNumHeatsSF
                    ' Blank combos are written as 0 lines.
                    If cbox_SF(heat).Text = "" Then
                        LineNum = "0"
                    Else
                        LineNum = cbox_SF(heat).Text
                    End If
                    outfile.WriteLine("Semi-Final " & heat & ": " & LineNum & " lines")
                Next
            End If

            Dim ch2Use As String
            outfile.WriteLine()
            For heat = 1 To NewNumHeatsF
                If heat <= 26 Then
                    ch2Use = FinalLetter(heat)
                Else
                    ch2Use = ".."
                End If
                If cbox_Final(heat).Text = "" Then
                    LineNum = "0"
                Else
                    LineNum = cbox_Final(heat).Text
                End If
                outfile.WriteLine("     " & ch2Use & "-Final: " & LineNum & " lines")
            Next

            outfile.WriteLine()
            If Comp.NumSemiFinals = 1 Then
                outfile.WriteLine("Used/Not Used Semi-Final Lines: " & lbl_UsedNotUsedLinesSF.Text)
            End If
            outfile.WriteLine("Used/Not Used      Final Lines: " & lbl_UsedNotUsedLinesFinal.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Validates the edited counts, asks for confirmation on unusual but allowed setups, and only
    ''' then reports the result and closes. Any failed check shows an error and returns with the
    ''' dialog still open.
    ''' </summary>
    Private Sub hdlr_btn_OK_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim TtlNumLinesInSF As Integer
        Dim TtlNumLinesInF As Integer
        Dim ChangeAllF As Boolean = False
        Dim heat As Integer
        Dim warn As Boolean

        ' The totals come from the NewNumLines arrays, which the combo handlers keep in step with
        ' the combos.
        If Comp.NumSemiFinals = 1 Then
            For heat = 1 To NewNumHeatsSF
                TtlNumLinesInSF = TtlNumLinesInSF + NewNumLinesSF(heat)
            Next
        End If
        For heat = 1 To NewNumHeatsF
            TtlNumLinesInF = TtlNumLinesInF + NewNumLinesF(heat)
        Next

        ' generic text for top and risk warning line
        LineC = "" : Line1 = "" : Line2 = "" : Line3 = "" : Line4 = "" : Line5 = "" : Line6 = "" : Line7 = "" : Line8 = "" : Line9 = ""

        ' Hard checks, in order: a blank Semi-Final, a Semi-Final above GP_MaxNumLines, and a
        ' Semi-Final total above TotNumTPIs; the same three checks for the Finals follow.
        If Comp.NumSemiFinals = 1 Then
            ' Verify number of lines are more than empty. A cbox has to add an empty option to allow otherwise it is not possible to reset value
            For heat = 1 To NewNumHeatsSF
                If cbox_SF(heat).Text = "" Then
                    LineC = "Empty Semi-Finals are not allowed"
                    Line1 = "One or more of the Semi-Finals have no Lines." & nl2
                    Line2 = "Semi-Finals with no lines must be removed or Lines must be specified for it."
                    MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Next

            For heat = 1 To NewNumHeatsSF
                If NewNumLinesSF(heat) > GP_MaxNumLines Then
                    LineC = "Semi-Final has to many Lines"
                    Line1 = "One or more Semi-Finals have to many lines! Only " & GP_MaxNumLines & " is allowed."
                    MessageBox.Show(Line1, LineC, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Next

            If TtlNumLinesInSF > Comp.TotNumTPIs Then
                LineC = "To may lines in the Semi-Finals!"
                Line1 = "The number of Lines in the Semi-Final must not be higher than for the Sessions."
                MessageBox.Show(Line1, LineC, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' Verify number of lines are more than empty. A cbox has to add an empty option to allow otherwise it is not possible to reset value
        For heat = 1 To NewNumHeatsF
            If cbox_Final(heat).Text = "" Then
                LineC = "Empty Finals are not allowed"
                Line1 = "One or more of the Finals have no Lines." & vbNewLine & vbNewLine
                Line2 = "Finals with no lines must be removed or Lines must be specified for it."
                MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Next

        For heat = 1 To NewNumHeatsF
            If NewNumLinesF(heat) > GP_MaxNumLines Then
                LineC = "Final has to many Lines"
                Line1 = "One or more Finals have to many lines! Only " & GP_MaxNumLines & " is allowed."
                MessageBox.Show(Line1, LineC, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Next

        If TtlNumLinesInF > Comp.TotNumTPIs Then
            LineC = "To may lines in the Finals!"
            Line1 = "The number of Lines in the Final must not be higher than for the Sessions."
            MessageBox.Show(Line1, LineC, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Outside LowerFinals the Finals may not use more lines than the Semi-Finals. LowerFinals
        ' is exempt, as its Finals normally cover all TPIs while its two Semi-Finals do not.
        If Comp.NumSemiFinals = 1 And Not NewLowerFinals Then
            If TtlNumLinesInF > TtlNumLinesInSF Then
                LineC = "To may lines in the Finals!"
                Line1 = "The number of Lines in the Final must not be higher than for the Semi-Finals."
                MessageBox.Show(Line1, LineC, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' Special checks for LowerFinals is additional checks on possible problems
        If Comp.NumSemiFinals = 1 And NewLowerFinals Then
            ' LowerFinals needs exactly two Semi-Finals, at least an A and a B Final, and one
            ' common line count across Semi-Finals 1 and 2 and Finals A and B. The combo handlers
            ' keep these in sync, and this re-checks the result.
            If NewNumHeatsSF <> 2 Then
                LineC = "Semi-Finals must have two heats"
                Line1 = "It is mandentory that the Semi-Finals must have two heats!"
                MessageBox.Show(Line1, LineC, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If NewNumHeatsF < 2 Then
                LineC = "A & B Finals must be present"
                Line1 = "It is mandentory that the A & B Finals are present!"
                MessageBox.Show(Line1, LineC, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If NewNumLinesSF(1) <> NewNumLinesSF(2) Or NewNumLinesSF(1) <> NewNumLinesF(1) _
            Or NewNumLinesSF(1) <> NewNumLinesF(2) Then
                LineC = "Lines in Semi-Finals and Finals must be the same"
                Line1 = "It is mandentory that the number of Lines in the 2 Semi-Finals and the A/B Finals must be the same"
                MessageBox.Show(Line1, LineC, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' if you get here compare total number of lines with what was used in the Senmi-Finals && Free
        LineC = "Please verify Configuration"
        ' From here on the checks only warn. Line1, Line8 and Line9 frame every warning, Line2 to
        ' Line4 carry the reasons, and Cancel, the default button, returns to editing.
        Line1 = "The configuration you have choosen is not commonly used." & nl2
        'Line2 - specifid in the routine below
        'Line 3-7 - reserved for specific reasons
        Line8 = "Please verify that you intend to use this configuration and that it was not choosen by mistake." & nl2
        Line9 = "Press OK to use this configuration or Cancel to correct it."

        ' Without Semi-Finals, having fewer Final lines than TPIs is the only warning.
        If Comp.NumSemiFinals = 0 Then
            If TtlNumLinesInF < Comp.TotNumTPIs Then
                Line2 = "All lines should be used in the Final if there are no Semi-Finals." & nl2
                If MessageBox.Show(Line1 & Line2 & Line8 & Line9, LineC, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If
        ElseIf Comp.NumSemiFinals = 1 And Not NewLowerFinals Then
            ' The warnings collect into one message: for example, 3 Semi-Finals and 2 Finals set
            ' both Line2 and Line3.
            warn = False
            If NewNumHeatsSF <> 2 Then
                warn = True
                Line2 = "There should be only 2 Semi-Finals." & nl2
            End If
            If NewNumHeatsF <> 1 Then
                warn = True
                Line3 = "There should be only one Final (the A-Final)" & nl2
            End If
            ' Lines are compared only for the shape of two Semi-Finals and one Final, with the
            ' same session-default exception as UpdateHeaderRadioButtens.
            If NewNumHeatsSF = 2 And NewNumHeatsF = 1 Then
                If (NewNumLinesSF(1) <> NewNumLinesF(1) Or NewNumLinesSF(2) <> NewNumLinesF(1)) And Not IsSessionDefaultSF() Then
                    warn = True
                    Line4 = "Number of Lines in the 2 Semi-Finals and and the A-final should be identical." & nl2
                End If
            End If
            If warn Then
                If MessageBox.Show(Line1 & Line2 & Line3 & Line4 & Line8 & Line9, LineC, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If
        ElseIf Comp.NumSemiFinals = 1 And NewLowerFinals Then
            If TtlNumLinesInF < Comp.TotNumTPIs Then
                Line2 = "Unless some partisipants have withdrawn from the competition, the total number of Lines in the Finals must be equal to what were used for the Sessions." & nl2
                If MessageBox.Show(Line1 & Line2 & Line8 & Line9, LineC, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If
        End If

        ' Change AccessibleName to contain new info and AccessibleDescription to contain new information
        If Comp.NumSemiFinals = 0 Then
            ' The result goes back through the form's AccessibleName and AccessibleDescription.
            ' Without Semi-Finals, 3 Finals of 4, 3 and 3 lines give a Name of 3 and a Description
            ' of 4,3,3.
            Me.AccessibleName = NewNumHeatsF
            Me.AccessibleDescription = NewNumLinesF(1)
            For heat = 2 To NewNumHeatsF
                Me.AccessibleDescription = Me.AccessibleDescription & "," & NewNumLinesF(heat)
            Next
        ElseIf Comp.NumSemiFinals = 1 Then
            ' With Semi-Finals, Name holds NewLowerFinals, the Semi-Final count and the Final
            ' count, and Description lists the Semi-Final lines and then the Final lines. The
            ' default of 3, 3 and 3 gives a Name of False,2,1 and a Description of 3,3,3.
            Me.AccessibleName = NewLowerFinals & "," & NewNumHeatsSF & "," & NewNumHeatsF
            Me.AccessibleDescription = NewNumLinesSF(1)
            For heat = 2 To NewNumHeatsSF
                Me.AccessibleDescription = Me.AccessibleDescription & "," & NewNumLinesSF(heat)
            Next
            For heat = 1 To NewNumHeatsF
                Me.AccessibleDescription = Me.AccessibleDescription & "," & NewNumLinesF(heat)
            Next
        ElseIf tpAutoTest Then
            MsgBox("Error: NumSemiFinals not 0 or 1")
        End If

        ' DialogResult OK tells the caller that the Accessible properties now hold the new
        ' configuration.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes with DialogResult Cancel and leaves the Accessible properties as they were.
    ''' </summary>
    Private Sub hdlr_btn_Cancel_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub hdlr_rbtn_All_MouseDown(ByVal Sender As Object, ByVal e As System.EventArgs)
    End Sub

End Class
