' Lays out and drives the check boxes and radio buttons that choose which items a label printout
' includes, for pair and team layouts. PrepareScreenForPair or PrepareScreenForTeam places two
' side-by-side group boxes of options under lbl_Heading. PrepareScreenCommonArea places the
' heading text box and the two additional-text boxes that all groups share. A mouse click on an
' option check box, or a switch of the top-level group radio buttons, asks for save confirmation
' through frm_SaveConfirm2 unless M12.spDisSaveMsg1 is set; it then updates dependent controls,
' calls the matching SaveAll routine, marks the form saved, writes the competition file and dumps
' the screen. The group box Paint handlers re-derive which dependent and shared controls are
' enabled from the current check box states, so invalidating a group box is how a change reaches
' the screen.
Partial Class frm_Label
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True by chbox_MouseClick just before it hands a click to ProcessUserInputCheckBox, and
    ''' set back to False after that call returns, so other code can tell that a change arose during
    ''' that processing.
    ''' </summary>
    Private chbox_xxxx_ExecuteCode As Boolean

    ''' <summary>
    ''' Places the two pair group boxes, P1 at X 20 and P2 at X 600, each under its own selector
    ''' radio button, and lays out the option check boxes in three columns inside them. The heading
    ''' style radio buttons and the rider phone boxes are disabled at the end, and pnl_FormCtrl is
    ''' sized to end 20 pixels below the P1 group box.
    ''' </summary>
    Private Sub PrepareScreenForPair()
        'Following are used as variables for Relative-Point Calculations
        '--------------------------------------------------------------------------------
        'lbl_Heading
        'gbox_P1
        'gbox_P2
        'rbtn_P1
        'rbtn_P2
        'btn_P1_PrintAll
        'btn_P2_PrintAll
        'pnl_FormCtrl
        '
        'rbtn_P1_StdHeading
        'rbtn_P1_CustHeading
        'rbtn_P2_StdHeading
        'rbtn_P2_CustHeading
        'chbox_P1_Heading
        'chbox_P1_PonyNames
        'chbox_P1_RiderNames
        'chbox_P1_RiderPhones
        'chbox_P1_AddText1
        'chbox_P1_AddText2
        'chbox_P1_Header
        'chbox_P1_Footer
        'chbox_P2_Heading
        'chbox_P2_PairName
        'chbox_P2_RiderName
        'chbox_P2_RiderPhone
        'chbox_P2_AddText1
        'chbox_P2_AddText2
        'chbox_P2_Header
        'chbox_P2_Footer

        Const cCtrlX_Initial As Integer = 20
        ' The column step is 180 (160 + 20) and the row step is 30, so the columns land at X 20,
        ' 200 and 380 and the rows at Y 20, 50, 80 and 110.
        Const cCtrlY_Initial As Integer = 20
        Const cCtrlX_Extra As Integer = 160 + 20
        Const cCtrlY_Extra As Integer = 30

        Dim MyCtrlX As Integer
        Dim MyCtrlY As Integer

        MyCtrlX = cCtrlX_Initial
        MyCtrlY = cCtrlY_Initial

        '-----------------------------------------
        '  Make PAIR 1 visible
        '-----------------------------------------
        rbtn_P1.Visible = True
        ' Both selector radio buttons sit 20 pixels below the bottom of lbl_Heading, and each
        ' group box starts directly under its radio button, so P1 and P2 share the same top edge.
        rbtn_P1.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 20)
        gbox_P1.Visible = True
        gbox_P1.Location = New Point(20, rbtn_P1.Location.Y + rbtn_P1.Height)

        ' -----------------------------------------
        ' Position Checkboxes 
        ' -----------------------------------------
        chbox_P1_Heading.Location = New Point(MyCtrlX, MyCtrlY)
        ' Location is relative to the parent control, and the same MyCtrlX and MyCtrlY start
        ' values are reused for the P2 boxes below, so both groups get the same internal
        ' arrangement.
        chbox_P1_PonyNames.Location = New Point(MyCtrlX, MyCtrlY + cCtrlY_Extra)
        chbox_P1_RiderNames.Location = New Point(MyCtrlX, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra)

        ''--- Shift Right for Column 'C'
        rbtn_P1_StdHeading.Location = New Point(MyCtrlX + cCtrlX_Extra, MyCtrlY)
        ' Middle column at X = 20 + 180 = 200: the two heading style radio buttons take rows 1 and
        ' 2, and rider phones takes row 3, level with the rider names box it depends on.
        rbtn_P1_CustHeading.Location = New Point(MyCtrlX + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra)
        chbox_P1_RiderPhones.Location = New Point(MyCtrlX + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra)

        ''--- Shift Right for Column 'D'
        chbox_P1_AddText1.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY)
        chbox_P1_AddText2.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra)
        chbox_P1_Header.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra)
        ' The footer takes a fourth row at Y = 20 + 3 × 30 = 110, and the group box height is
        ' taken from its bottom plus a 10 pixel margin; for example, a 24 pixel tall footer gives
        ' 110 + 24 + 10 = 144.
        chbox_P1_Footer.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra + cCtrlY_Extra)

        'fix the height of the Group Box
        gbox_P1.Height = chbox_P1_Footer.Location.Y + chbox_P1_Footer.Height + 10

        'move the [Print All] button to the top of the GroupBox
        btn_P1_PrintAll.Visible = True
        ' Right-aligns the Print All button with the group box: X = box left + box width − button
        ' width. Y is 5 pixels above the selector radio button, so the button shares that row
        ' rather than covering the options.
        btn_P1_PrintAll.Location = New Point(gbox_P1.Location.X + gbox_P1.Width - btn_P1_PrintAll.Width, rbtn_P1.Location.Y - 5)

        '-----------------------------------------
        '  Make PAIR 2 visible
        '-----------------------------------------
        rbtn_P2.Visible = True
        ' Pair 2 repeats the P1 steps at the fixed X 600 rather than at a position derived from
        ' gbox_P1.
        rbtn_P2.Location = New Point(600, lbl_Heading.Location.Y + lbl_Heading.Height + 20)
        gbox_P2.Visible = True
        gbox_P2.Location = New Point(600, rbtn_P2.Location.Y + rbtn_P2.Height)

        ' -----------------------------------------
        ' Position Checkboxes 
        ' -----------------------------------------
        chbox_P2_Heading.Location = New Point(MyCtrlX, MyCtrlY)
        ' In the P2 set, the second row is the pair name box where P1 has pony names, and the
        ' rider boxes use singular names (chbox_P2_RiderName, chbox_P2_RiderPhone);
        ' ProcessUserInputCheckBox compares these exact names.
        chbox_P2_PairName.Location = New Point(MyCtrlX, MyCtrlY + cCtrlY_Extra)
        chbox_P2_RiderName.Location = New Point(MyCtrlX, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra)

        ''--- Shift Right for Column 'C'
        rbtn_P2_StdHeading.Location = New Point(MyCtrlX + cCtrlX_Extra, MyCtrlY)
        rbtn_P2_CustHeading.Location = New Point(MyCtrlX + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra)
        chbox_P2_RiderPhone.Location = New Point(MyCtrlX + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra)

        ''--- Shift Right for Column 'D'
        chbox_P2_AddText1.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY)
        chbox_P2_AddText2.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra)
        chbox_P2_Header.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra)
        chbox_P2_Footer.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra + cCtrlY_Extra)

        'fix the height of the Group Box
        gbox_P2.Height = chbox_P2_Footer.Location.Y + chbox_P2_Footer.Height + 10

        'move the [Print All] button to the top of the GroupBox
        btn_P2_PrintAll.Visible = True
        btn_P2_PrintAll.Location = New Point(gbox_P2.Location.X + gbox_P2.Width - btn_P2_PrintAll.Width, rbtn_P2.Location.Y - 5)

        '-----------------------------------------------------------------
        '  Now DISABLE some of the boxes that are not applicable to Pairs
        '-----------------------------------------------------------------
        rbtn_P1_StdHeading.Enabled = False
        ' These Enabled settings hold only until a group box paints while enabled, because the
        ' Paint handlers recompute the heading radio buttons and the rider phone box from the
        ' heading and rider names check boxes.
        rbtn_P2_StdHeading.Enabled = False
        rbtn_P1_CustHeading.Enabled = False
        rbtn_P2_CustHeading.Enabled = False

        chbox_P1_RiderPhones.Enabled = False
        ' The pnl_FormCtrl height comes from gbox_P1 alone; both boxes share the same top and
        ' their footers sit on the same row, so the P1 bottom also stands for P2 while the footer
        ' heights match.
        chbox_P2_RiderPhone.Enabled = False

        ''-----------------------------------------------------------------
        ''  Amalgamate the 2 GroupBoxes to make it easier to code / read 
        ''-----------------------------------------------------------------
        pnl_FormCtrl.Height = gbox_P1.Location.Y + gbox_P1.Height + 20

    End Sub


    ''' <summary>
    ''' Same procedure as PrepareScreenForPair, for the team groups T1 and T2. Columns A and C have
    ''' four rows because trainer name and trainer phone are added, and trainer phone is disabled
    ''' along with the rider phones and the heading radio buttons.
    ''' </summary>
    Private Sub PrepareScreenForTeam()
        'Following are used as variables for Relative-Point Calculations
        '--------------------------------------------------------------------------------
        'lbl_Heading
        'gbox_T1
        'gbox_T2
        'rbtn_T1
        'rbtn_T2
        'btn_T1_PrintAll
        'btn_T2_PrintAll
        'pnl_FormCtrl
        '
        'rbtn_T1_StdHeading
        'rbtn_T1_CustHeading
        'rbtn_T2_StdHeading
        'rbtn_T2_CustHeading
        'chbox_T1_Heading
        'chbox_T1_PonyNames
        'chbox_T1_TrainerName
        'chbox_T1_RiderNames
        'chbox_T1_TrainerPhone
        'chbox_T1_RiderPhones
        'chbox_T1_AddText1
        'chbox_T1_AddText2
        'chbox_T1_Header
        'chbox_T1_Footer
        'chbox_T2_Heading
        'chbox_T2_TeamName
        'chbox_T2_TrainerName
        'chbox_T2_RiderName
        'chbox_T2_TrainerPhone
        'chbox_T2_RiderPhone
        'chbox_T2_AddText1
        'chbox_T2_AddText2
        'chbox_T2_Header
        'chbox_T2_Footer

        Const cCtrlX_Initial As Integer = 20
        ' Same spacing as for pairs: columns at X 20, 200 and 380, rows at Y 20, 50, 80 and 110.
        Const cCtrlY_Initial As Integer = 20
        Const cCtrlX_Extra As Integer = 160 + 20
        Const cCtrlY_Extra As Integer = 30

        Dim MyCtrlX As Integer
        Dim MyCtrlY As Integer

        MyCtrlX = cCtrlX_Initial
        MyCtrlY = cCtrlY_Initial

        '-----------------------------------------
        '  Make TEAM 1 visible
        '-----------------------------------------
        rbtn_T1.Visible = True
        ' Team 1 sits at X 20 and Team 2 at X 600, with both selector radio buttons 20 pixels
        ' under lbl_Heading.
        rbtn_T1.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 20)
        gbox_T1.Visible = True
        gbox_T1.Location = New Point(20, rbtn_T1.Location.Y + rbtn_T1.Height)

        ' -----------------------------------------
        ' Position Checkboxes
        ' -----------------------------------------
        chbox_T1_Heading.Location = New Point(MyCtrlX, MyCtrlY)
        ' Column A holds heading, pony names, trainer name and rider names at Y 20, 50, 80 and
        ' 110.
        chbox_T1_PonyNames.Location = New Point(MyCtrlX, MyCtrlY + cCtrlY_Extra)
        chbox_T1_TrainerName.Location = New Point(MyCtrlX, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra)
        chbox_T1_RiderNames.Location = New Point(MyCtrlX, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra + cCtrlY_Extra)

        ''--- Shift Right for Column 'C'
        rbtn_T1_StdHeading.Location = New Point(MyCtrlX + cCtrlX_Extra, MyCtrlY)
        ' Column C puts each phone box level with the name box it depends on: trainer phone at Y
        ' 80 beside trainer name, and rider phones at Y 110 beside rider names.
        rbtn_T1_CustHeading.Location = New Point(MyCtrlX + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra)
        chbox_T1_TrainerPhone.Location = New Point(MyCtrlX + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra)
        chbox_T1_RiderPhones.Location = New Point(MyCtrlX + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra + cCtrlY_Extra)

        ''--- Shift Right for Column 'D'
        chbox_T1_AddText1.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY)
        ' Column D at X 380 ends with the footer at Y 110, the same row as the last entries of
        ' columns A and C, so the group box height taken from the footer covers all three columns.
        chbox_T1_AddText2.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra)
        chbox_T1_Header.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra)
        chbox_T1_Footer.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra + cCtrlY_Extra)

        'fix the height of the Group Box
        gbox_T1.Height = chbox_T1_Footer.Location.Y + chbox_T1_Footer.Height + 10

        'move the [Print All] button to the top of the GroupBox
        btn_T1_PrintAll.Visible = True
        ' Same right-aligned Print All placement as for pairs, 5 pixels above the T1 radio button.
        btn_T1_PrintAll.Location = New Point(gbox_T1.Location.X + gbox_T1.Width - btn_T1_PrintAll.Width, rbtn_T1.Location.Y - 5)

        '-----------------------------------------
        '  Make TEAM 2 visible
        '-----------------------------------------
        rbtn_T2.Visible = True
        rbtn_T2.Location = New Point(600, lbl_Heading.Location.Y + lbl_Heading.Height + 20)
        gbox_T2.Visible = True
        gbox_T2.Location = New Point(600, rbtn_T2.Location.Y + rbtn_T2.Height)

        ' -----------------------------------------
        ' Position Checkboxes
        ' -----------------------------------------
        chbox_T2_Heading.Location = New Point(MyCtrlX, MyCtrlY)
        ' T2 uses a team name box in row 2 and singular rider names, matching the names tested in
        ' ProcessUserInputCheckBox.
        chbox_T2_TeamName.Location = New Point(MyCtrlX, MyCtrlY + cCtrlY_Extra)
        chbox_T2_TrainerName.Location = New Point(MyCtrlX, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra)
        chbox_T2_RiderName.Location = New Point(MyCtrlX, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra + cCtrlY_Extra)

        ''--- Shift Right for Column 'C'
        rbtn_T2_StdHeading.Location = New Point(MyCtrlX + cCtrlX_Extra, MyCtrlY)
        rbtn_T2_CustHeading.Location = New Point(MyCtrlX + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra)
        chbox_T2_TrainerPhone.Location = New Point(MyCtrlX + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra)
        chbox_T2_RiderPhone.Location = New Point(MyCtrlX + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra + cCtrlY_Extra)

        ''--- Shift Right for Column 'D'
        chbox_T2_AddText1.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY)
        chbox_T2_AddText2.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra)
        chbox_T2_Header.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra)
        chbox_T2_Footer.Location = New Point(MyCtrlX + cCtrlX_Extra + cCtrlX_Extra, MyCtrlY + cCtrlY_Extra + cCtrlY_Extra + cCtrlY_Extra)

        'fix the height of the Group Box
        gbox_T2.Height = chbox_T2_Footer.Location.Y + chbox_T2_Footer.Height + 10

        'move the [Print All] button to the top of the GroupBox
        btn_T2_PrintAll.Visible = True
        btn_T2_PrintAll.Location = New Point(gbox_T2.Location.X + gbox_T2.Width - btn_T2_PrintAll.Width, rbtn_T2.Location.Y - 5)

        '-----------------------------------------------------------------
        '  Now DISABLE some of the boxes that are not applicable to Teams
        '-----------------------------------------------------------------
        rbtn_T1_StdHeading.Enabled = False
        ' As for pairs, gbox_T1_Paint and gbox_T2_Paint recompute the heading radio buttons and
        ' rider phones from the check box states. They do not touch trainer phone, so its disabled
        ' state here persists until a trainer name click changes it.
        rbtn_T2_StdHeading.Enabled = False
        rbtn_T1_CustHeading.Enabled = False
        rbtn_T2_CustHeading.Enabled = False

        chbox_T1_TrainerPhone.Enabled = False
        chbox_T2_TrainerPhone.Enabled = False
        chbox_T1_RiderPhones.Enabled = False
        ' The panel height is again taken from the first group box only, since both team boxes
        ' have the same top and the same footer row.
        chbox_T2_RiderPhone.Enabled = False

        ''-----------------------------------------------------------------
        ''  Amalgamate the 2 GroupBoxes to make it easier to code / read 
        ''-----------------------------------------------------------------
        pnl_FormCtrl.Height = gbox_T1.Location.Y + gbox_T1.Height + 20

    End Sub

    ''' <summary>
    ''' Places the heading text box and the two additional text boxes, which all groups share,
    ''' starting at (20, 20) within their container; the Paint and click handlers only enable or
    ''' disable these controls and never move them.
    ''' </summary>
    Private Sub PrepareScreenCommonArea()

        'Used as controls in Relative-Point Calculations
        '-------------------------------------
        'lbl_HeadingText
        'lbl_AddText1
        'lbl_AddText2
        'tbox_HeadingText
        'tbox_AddText1
        'tbox_AddText2

        '------------------------------
        'Set the Fonts for the labels
        Dim fontTB As New Font("Arial", 14.0!, (System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic))
        ' Heading text uses Arial 14 bold italic; the additional text boxes use Arial 12 bold.
        Dim fontAT As New Font("Arial", 12.0!, (System.Drawing.FontStyle.Bold))

        '------------------------------
        'Position the HEADING Textbox
        lbl_HeadingText.Location = New Point(20, 20)
        ' Each text box sits 5 pixels under its label. The heading box's font and AutoSize are set
        ' before lbl_AddText1 is placed, so the next row is computed from the height that matches
        ' the font.
        tbox_HeadingText.Location = New Point(20, lbl_HeadingText.Location.Y + lbl_HeadingText.Height + 5)
        tbox_HeadingText.Font = fontTB
        tbox_HeadingText.AutoSize = True  'Height can be adjusted to match font
        tbox_HeadingText.Width = 600  'Limit width of Heading to be less than width of the Heading LABEL

        '-------------------------------------
        ' Position the first label and its Textbox
        lbl_AddText1.Location = New Point(20, tbox_HeadingText.Location.Y + tbox_HeadingText.Height + 20)

        ' AddText1 is 300 wide and 250 tall at X 20.
        tbox_AddText1.Location = New Point(20, lbl_AddText1.Location.Y + lbl_AddText1.Height + 5)
        tbox_AddText1.Font = fontAT
        tbox_AddText1.Width = 300
        tbox_AddText1.Height = 250

        'Now position the second label and Textbox to the right of the first Textbox
        lbl_AddText2.Location = New Point(
            tbox_AddText1.Location.X + tbox_AddText1.Width + 20, tbox_HeadingText.Location.Y + tbox_HeadingText.Height + 20)

        ' AddText2 starts 20 pixels right of AddText1, at X = 20 + 300 + 20 = 340, on the same row
        ' as lbl_AddText1, and is 800 wide.
        tbox_AddText2.Location = New Point(
            tbox_AddText1.Location.X + tbox_AddText1.Width + 20, lbl_AddText2.Location.Y + lbl_AddText2.Height + 5)
        tbox_AddText2.Font = fontAT
        tbox_AddText2.Width = 800
        tbox_AddText2.Height = 250

    End Sub


    ''' <summary>
    ''' Handles MouseClick for the option check boxes of the P1, P2, T1, T2 and I2 groups. Setting
    ''' Checked from code and keyboard toggles do not raise MouseClick, so only a user mouse click
    ''' runs this. By the time MouseClick fires, the click has already toggled Checked, so newValue
    ''' is the state the user chose.
    ''' </summary>
    Private Sub chbox_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles chbox_P1_Footer.MouseClick, chbox_T1_Heading.MouseClick, chbox_P1_Header.MouseClick, chbox_P1_PonyNames.MouseClick, _
    chbox_P1_Heading.MouseClick, chbox_P1_AddText2.MouseClick, chbox_P1_RiderPhones.MouseClick, chbox_P1_AddText1.MouseClick, _
    chbox_P1_RiderNames.MouseClick, chbox_P2_Header.MouseClick, chbox_I2_Footer.MouseClick, chbox_I2_Header.MouseClick, _
    chbox_I2_Heading.MouseClick, chbox_I2_RiderName.MouseClick, chbox_I2_AddText2.MouseClick, chbox_I2_AddText1.MouseClick, _
    chbox_I2_RiderPhone.MouseClick, chbox_P2_Footer.MouseClick, chbox_T2_Heading.MouseClick, chbox_P2_PairName.MouseClick, _
    chbox_P2_Heading.MouseClick, chbox_P2_RiderName.MouseClick, chbox_P2_AddText2.MouseClick, chbox_P2_AddText1.MouseClick, _
    chbox_P2_RiderPhone.MouseClick, chbox_T1_PonyNames.MouseClick, chbox_T1_TrainerName.MouseClick, chbox_T2_RiderName.MouseClick, _
    chbox_T2_TrainerName.MouseClick, chbox_T1_TrainerPhone.MouseClick, chbox_T2_AddText2.MouseClick, chbox_T2_TrainerPhone.MouseClick, _
    chbox_T1_AddText1.MouseClick, chbox_T1_AddText2.MouseClick, chbox_T2_AddText1.MouseClick, chbox_T1_RiderNames.MouseClick, _
    chbox_T2_RiderPhone.MouseClick, chbox_T1_RiderPhones.MouseClick, chbox_T1_Footer.MouseClick, chbox_T1_Header.MouseClick, _
    chbox_T2_Footer.MouseClick, chbox_T2_Header.MouseClick, chbox_T2_TeamName.MouseClick

        Dim thisSender As CheckBox = sender
        Dim newValue As Boolean

        newValue = thisSender.Checked

        'Indicate to the other functions that we will be executing code
        chbox_xxxx_ExecuteCode = True

        ' Chbox HEADING is a special case. It will set the Std Heading RadioButton as well
        If thisSender.Name.Contains("_Heading") Then
            ' ProcessUserInputCheckBox checks the matching standard heading radio button from
            ' code, which raises that button's CheckedChanged event; this flag stays raised for
            ' that duration so code reacting to it can recognise the case.
            SupressStdHeadingRbtn = True
        End If

        ProcessUserInputCheckBox(thisSender, newValue)

        'Indicate that processing is completed
        SupressStdHeadingRbtn = False
        ' Both flags are cleared only after ProcessUserInputCheckBox returns, including after a
        ' Cancel that reverted the check box.
        chbox_xxxx_ExecuteCode = False

        'Redisplay Groupbox
        If thisSender.Name.Contains("T1") Then gbox_T1.Invalidate()
        ' Invalidating the group box makes its Paint handler run, which re-derives the dependent
        ' radio buttons, phone boxes and shared text boxes from the new check states. The name
        ' tests are case-sensitive, so "AddText1" does not count as "T1".
        If thisSender.Name.Contains("T2") Then gbox_T2.Invalidate()
        If thisSender.Name.Contains("P1") Then gbox_P1.Invalidate()
        If thisSender.Name.Contains("P2") Then gbox_P2.Invalidate()
        If thisSender.Name.Contains("I2") Then gbox_I2.Invalidate()


    End Sub


    ''' <summary>
    ''' Confirms, applies and saves one check box change. A reason string is built from the box
    ''' name, and the user is asked through frm_SaveConfirm2 unless the session flag suppresses it.
    ''' On OK, the dependent controls are updated, then the owning group is saved and the
    ''' competition file written. On Cancel, the box is flipped back with thisSender.Checked =
    ''' (thisSender.Checked = False); setting Checked from code raises no MouseClick, so this does
    ''' not re-enter chbox_MouseClick. Any other result only shows an internal error message.
    ''' </summary>
    Private Sub ProcessUserInputCheckBox(ByVal thisSender As CheckBox, ByVal newValue As Boolean)
        Dim UserResponce As DialogResult = Windows.Forms.DialogResult.None
        Dim T1_RiderPhonesEnableStatus As Boolean = False
        Dim T2_RiderPhoneEnableStatus As Boolean = False
        Dim T1_TrainerPhoneEnableStatus As Boolean = False
        Dim T2_TrainerPhoneEnableStatus As Boolean = False
        Dim P1_RiderPhonesEnableStatus As Boolean = False
        Dim P2_RiderPhoneEnableStatus As Boolean = False
        Dim I2_RiderPhoneEnableStatus As Boolean = False
        Dim T1_TrainerNameEnableStatus As Boolean = False
        Dim T2_TrainerNameEnableStatus As Boolean = False
        Dim T1_RiderNameEnableStatus As Boolean = False
        Dim T2_RiderNameEnableStatus As Boolean = False
        Dim P1_RiderNameEnableStatus As Boolean = False
        Dim P2_RiderNameEnableStatus As Boolean = False
        Dim I2_RiderNameEnableStatus As Boolean = False
        Dim T1_AddText1EnableStatus As Boolean = False
        Dim T2_AddText1EnableStatus As Boolean = False
        Dim T1_AddText2EnableStatus As Boolean = False
        Dim T2_AddText2EnableStatus As Boolean = False
        Dim P1_AddText1EnableStatus As Boolean = False
        Dim P2_AddText1EnableStatus As Boolean = False
        Dim P1_AddText2EnableStatus As Boolean = False
        Dim P2_AddText2EnableStatus As Boolean = False
        Dim ArrayOfControls(5) As String

        Dim ValueForSub01 As String = ""
        Dim ValueForSub02 As String = ""
        Dim MsgBoxLineOther As String = ""
        Dim DisChangeReason As String = "unknown reason"


        ' Later matches overwrite earlier ones. For example, "chbox_T1_RiderPhones" fits only the
        ' RiderPhone test, and "chbox_P1_Heading" fits only the first test, since "Header" and
        ' "Heading" do not contain each other.
        If thisSender.Name.Contains("Heading") Then DisChangeReason = "Heading was Enabled or Disabled"
        If thisSender.Name.Contains("StdHeading") Then DisChangeReason = "Standard Heading was Enabled or Disabled"
        If thisSender.Name.Contains("CustHeading") Then DisChangeReason = "Customised Heading was Enabled or Disabled"
        If thisSender.Name.Contains("AddText1") Then DisChangeReason = "Addidional Text #1 was Enabled or Disabled"
        If thisSender.Name.Contains("AddText2") Then DisChangeReason = "Addidional Text #2 was Enabled or Disabled"
        If thisSender.Name.Contains("Header") Then DisChangeReason = "Header was Enabled or Disabled"
        If thisSender.Name.Contains("Footer") Then DisChangeReason = "Footer was Enabled or Disabled"
        If thisSender.Name.Contains("TeamName") Then DisChangeReason = "Team Name was Enabled or Disabled"
        If thisSender.Name.Contains("PairName") Then DisChangeReason = "Pair Name was Enabled or Disabled"
        If thisSender.Name.Contains("TrainerName") Then DisChangeReason = "Trainer Name was Enabled or Disabled"
        If thisSender.Name.Contains("TrainerPhone") Then DisChangeReason = "Trainer Phone was Enabled or Disabled"
        If thisSender.Name.Contains("RiderName") Then DisChangeReason = "Rider Name(s) was Enabled or Disabled"
        If thisSender.Name.Contains("RiderPhone") Then DisChangeReason = "Rider Phone(s) was Enabled or Disabled"
        If thisSender.Name.Contains("PonyNames") Then DisChangeReason = "Pony Names was Enabled or Disabled"


        ' Bring up the Confirm Save dialogue box
        If UserResponce = Windows.Forms.DialogResult.Cancel = False Then
            ' UserResponce is still None on entry, so the enclosing test (None = Cancel) = False
            ' is True and this block always runs. With M12.spDisSaveMsg1 set for the session, the
            ' change is accepted without asking.
            If M12.spDisSaveMsg1 = True Then
                UserResponce = Windows.Forms.DialogResult.OK
            Else
                ' A one-element Boolean array is passed because arrays are references, so a value
                ' the dialog writes to element 0 is visible here; a True there is copied into
                ' M12.spDisSaveMsg1 to stop further confirmations this session.
                Dim blnDisableAllInSession(0) As Boolean
                Dim fSaveConfirm2 As New frm_SaveConfirm2(Me.Name, "N/A", DisChangeReason, blnDisableAllInSession)
                UserResponce = fSaveConfirm2.ShowDialog()
                ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is
                ' disposed explicitly after its result is read.
                fSaveConfirm2.Dispose()
                If blnDisableAllInSession(0) = True Then
                    M12.spDisSaveMsg1 = True
                End If

            End If
        End If

        'Save Entries only if User clicks OK or YES in the Confirm Save dialogue box
        If UserResponce = Windows.Forms.DialogResult.OK Then

            ' Do the special cases first
            '-----------------------------
            If thisSender.Name = "chbox_T1_Heading" Then
                ' Heading box: both style radio buttons are enabled only while the heading is
                ' included, and checking it selects the standard heading; unchecking clears both,
                ' so no style stays selected for a heading that is off.
                rbtn_T1_StdHeading.Enabled = thisSender.Checked
                rbtn_T1_CustHeading.Enabled = thisSender.Checked
                rbtn_T1_StdHeading.Checked = thisSender.Checked
                If thisSender.Checked = False Then
                    rbtn_T1_CustHeading.Checked = False
                End If

            End If

            If thisSender.Name = "chbox_T2_Heading" Then
                rbtn_T2_StdHeading.Enabled = thisSender.Checked
                rbtn_T2_CustHeading.Enabled = thisSender.Checked
                rbtn_T2_StdHeading.Checked = thisSender.Checked
                If thisSender.Checked = False Then
                    rbtn_T2_CustHeading.Checked = False
                End If
            End If

            If thisSender.Name = "chbox_P1_Heading" Then
                rbtn_P1_StdHeading.Enabled = thisSender.Checked
                rbtn_P1_CustHeading.Enabled = thisSender.Checked
                rbtn_P1_StdHeading.Checked = thisSender.Checked
                If thisSender.Checked = False Then
                    rbtn_P1_CustHeading.Checked = False
                End If
            End If

            If thisSender.Name = "chbox_P2_Heading" Then
                rbtn_P2_StdHeading.Enabled = thisSender.Checked
                rbtn_P2_CustHeading.Enabled = thisSender.Checked
                rbtn_P2_StdHeading.Checked = thisSender.Checked
                If thisSender.Checked = False Then
                    rbtn_P2_CustHeading.Checked = False
                End If
            End If

            If thisSender.Name = "chbox_I2_Heading" Then
                rbtn_I2_StdHeading.Enabled = thisSender.Checked
                rbtn_I2_CustHeading.Enabled = thisSender.Checked
                rbtn_I2_StdHeading.Checked = thisSender.Checked
                If thisSender.Checked = False Then
                    rbtn_I2_CustHeading.Checked = False
                End If

                ' Only the I2 heading case updates the shared heading text box here; for T1, T2
                ' and P1 that happens in their Paint handlers after chbox_MouseClick invalidates
                ' the box.
                lbl_HeadingText.Enabled = rbtn_I2_CustHeading.Checked
                tbox_HeadingText.Enabled = rbtn_I2_CustHeading.Checked

            End If

            ' Do the rest of the controls (general cases)
            '-----------------------------------------------
            If thisSender.Name = "chbox_T1_TrainerName" Then
                ' A phone box is usable only while its name box is checked, and unchecking the
                ' name also unchecks the phone. That assignment raises no MouseClick, so the phone
                ' change is not confirmed separately but is stored by the same SaveAll call below.
                chbox_T1_TrainerPhone.Enabled = thisSender.Checked
                If thisSender.Checked = False Then
                    chbox_T1_TrainerPhone.Checked = False
                End If
            End If

            If thisSender.Name = "chbox_T2_TrainerName" Then
                chbox_T2_TrainerPhone.Enabled = thisSender.Checked
                If thisSender.Checked = False Then
                    chbox_T2_TrainerPhone.Checked = False
                End If
            End If

            If thisSender.Name = "chbox_T1_RiderNames" Then
                chbox_T1_RiderPhones.Enabled = thisSender.Checked
                If thisSender.Checked = False Then
                    chbox_T1_RiderPhones.Checked = False
                End If
            End If

            If thisSender.Name = "chbox_T2_RiderName" Then
                chbox_T2_RiderPhone.Enabled = thisSender.Checked
                If thisSender.Checked = False Then
                    chbox_T2_RiderPhone.Checked = False
                End If
            End If

            If thisSender.Name = "chbox_P1_RiderNames" Then
                chbox_P1_RiderPhones.Enabled = thisSender.Checked
                If thisSender.Checked = False Then
                    chbox_P1_RiderPhones.Checked = False
                End If
            End If

            If thisSender.Name = "chbox_P2_RiderName" Then
                chbox_P2_RiderPhone.Enabled = thisSender.Checked
                If thisSender.Checked = False Then
                    chbox_P2_RiderPhone.Checked = False
                End If
            End If

            If thisSender.Name = "chbox_I2_RiderName" Then
                chbox_I2_RiderPhone.Enabled = thisSender.Checked
                If thisSender.Checked = False Then
                    chbox_I2_RiderPhone.Checked = False
                End If
            End If

            ' AddText boxes from any group drive the same shared lbl_AddText1 and tbox_AddText1,
            ' since the test matches the suffix only.
            If thisSender.Name.Contains("AddText1") Then
                lbl_AddText1.Enabled = thisSender.Checked
                tbox_AddText1.Enabled = thisSender.Checked
            End If

            If thisSender.Name.Contains("AddText2") Then
                lbl_AddText2.Enabled = thisSender.Checked
                tbox_AddText2.Enabled = thisSender.Checked
            End If

            ' Save stuff
            If thisSender.Name.Contains("T1") Then
                ' The save routine is chosen by the group code in the box name. Every name in the
                ' Handles list of chbox_MouseClick holds exactly one of T1, T2, P1, P2 and I2, so
                ' one SaveAll runs per click.
                SaveAllT1()
            End If

            If thisSender.Name.Contains("T2") Then
                SaveAllT2()
            End If

            If thisSender.Name.Contains("P1") Then
                SaveAllP1()
            End If
            If thisSender.Name.Contains("P2") Then
                SaveAllP2()
            End If

            If thisSender.Name.Contains("I2") Then
                SaveAllI2()
            End If


            ' Marks this form's entry in M3b.Comp as saved before the competition file named by
            ' M12.sp_CompFileName is written; DumpScreenToFile then records the screen state under
            ' the sender's name.
            M3b.Comp.FormIsSaved(FormNum) = True
            WriteCompFile(M12.sp_CompFileName)

            '----------------------------
            'Update DisplayData.txt file
            DumpScreenToFile(thisSender.Name)


        ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
            'No need to do anything else

            'However, need to reset the CheckBox
            'back to its previous status
            thisSender.Checked = (thisSender.Checked = False)

        Else
            ' Other exit conditions
            MsgBox("Internal Error! Invalid UserResponce in <" & DisChangeReason & ">" & vbNewLine & vbNewLine & _
                        "UserResponce = " & CInt(UserResponce))

        End If

    End Sub


    ''' <summary>
    ''' Handles the four top-level selector radio buttons, which choose whether group 1 or group 2
    ''' of the pairs or teams is active. A switch raises CheckedChanged on both the button being
    ''' cleared and the one being set, and the early exit keeps only the newly checked one, so each
    ''' switch is handled once.
    ''' </summary>
    Private Sub rbtn_xx_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles rbtn_P2.CheckedChanged, rbtn_P1.CheckedChanged, rbtn_T2.CheckedChanged, rbtn_T1.CheckedChanged
        Dim thisSender As RadioButton
        thisSender = sender

        'Only process CheckChanged Event of an ENABLED control
        If thisSender.Checked = False Then
            ' A Cancel below resets Checked to False from code, which raises CheckedChanged again;
            ' that second call ends here.
            Exit Sub
        End If


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Do NOT Save the display for the control Heading RadioBtns
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim UserResponce As DialogResult = Windows.Forms.DialogResult.None
        ' The reason text only says whether a team selector or a pair selector changed.
        Dim DisChangeReason As String = "unknown reason"

        If thisSender.Name.Contains("T1") Or thisSender.Name.Contains("T2") Then
            DisChangeReason = "Team parameters was Enabled or Disabled"
        End If

        If thisSender.Name.Contains("P1") Or thisSender.Name.Contains("P2") Then
            DisChangeReason = "Pair parameters was Enabled or Disabled"
        End If

        ' Bring up the Confirm Save dialogue box
        If M12.spDisSaveMsg1 = True Then
            ' While the form is loading, restoring a saved selection fires this handler; the
            ' change is accepted without a dialog and, further down, without saving.
            UserResponce = Windows.Forms.DialogResult.OK
        ElseIf M12.sp_FormIsLoading(FormNum) = False Then
            ' Same session-wide opt-out array as in ProcessUserInputCheckBox.
            Dim blnDisableAllInSession(0) As Boolean
            Dim fSaveConfirm2 As New frm_SaveConfirm2(Me.Name, "N/A", DisChangeReason, blnDisableAllInSession)
            UserResponce = fSaveConfirm2.ShowDialog()
            fSaveConfirm2.Dispose()
            If blnDisableAllInSession(0) = True Then
                M12.spDisSaveMsg1 = True
            End If
        Else
            'No need to confirm if Form is Initialising
            UserResponce = Windows.Forms.DialogResult.OK
        End If


        'Save Entries only if User clicks OK or YES in the Confirm Save dialogue box
        If UserResponce = Windows.Forms.DialogResult.OK Then

            ' Team Controls
            If thisSender.Name.Contains("T1") Then gbox_T1.Enabled = True
            ' Enables the chosen group box and disables its sibling, which also disables the
            ' sibling's child options. The change repaints the boxes, so their Paint handlers
            ' update the Print All buttons.
            If thisSender.Name.Contains("T1") Then gbox_T2.Enabled = False
            If thisSender.Name.Contains("T2") Then gbox_T1.Enabled = False
            If thisSender.Name.Contains("T2") Then gbox_T2.Enabled = True

            ' Pair Controls
            If thisSender.Name.Contains("P1") Then gbox_P1.Enabled = True
            If thisSender.Name.Contains("P1") Then gbox_P2.Enabled = False
            If thisSender.Name.Contains("P2") Then gbox_P1.Enabled = False
            If thisSender.Name.Contains("P2") Then gbox_P2.Enabled = True

            ' Save stuff
            If M12.sp_FormIsLoading(FormNum) = False Then
                ' Saving happens only after loading has finished, so applying the stored selection
                ' on startup does not write the competition file.
                If thisSender.Name.Contains("T1") Then SaveAllT1()
                If thisSender.Name.Contains("T2") Then SaveAllT2()
                If thisSender.Name.Contains("P1") Then SaveAllP1()
                If thisSender.Name.Contains("P2") Then SaveAllP2()
                If thisSender.Name.Contains("I2") Then SaveAllI2()
                ' Same save sequence as after a check box change: mark the form saved, write the
                ' competition file, then dump the screen.
                M3b.Comp.FormIsSaved(FormNum) = True
                WriteCompFile(M12.sp_CompFileName)
                'Update DisplayData.txt file
                DumpScreenToFile(thisSender.Name)
            End If
        ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
            'Reset the RadioButton back to its previous status
            thisSender.Checked = (thisSender.Checked = False)

        Else
            ' Other exit conditions
            MsgBox("Internal Error! Invalid UserResponce in <" & DisChangeReason & ">" & vbNewLine & vbNewLine & _
                        "UserResponce = " & CInt(UserResponce))

        End If

    End Sub


    ''' <summary>
    ''' Keeps enabled states in step with the check boxes; it runs whenever gbox_T1 repaints,
    ''' including after chbox_MouseClick invalidates it.
    ''' </summary>
    Private Sub gbox_T1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles gbox_T1.Paint
        ' Only the enabled group updates the shared heading and additional text boxes, so a
        ' disabled sibling group's check states cannot override them.
        If gbox_T1.Enabled = True Then
            rbtn_T1_StdHeading.Enabled = chbox_T1_Heading.Checked
            rbtn_T1_CustHeading.Enabled = chbox_T1_Heading.Checked
            ' Mirrors the rule in ProcessUserInputCheckBox that rider phones is usable only with
            ' rider names checked; trainer phone is not re-derived here.
            chbox_T1_RiderPhones.Enabled = chbox_T1_RiderNames.Checked

            ' The heading text box is editable only when the custom heading style is selected.
            lbl_HeadingText.Enabled = rbtn_T1_CustHeading.Checked
            tbox_HeadingText.Enabled = rbtn_T1_CustHeading.Checked

            lbl_AddText1.Enabled = chbox_T1_AddText1.Checked
            tbox_AddText1.Enabled = chbox_T1_AddText1.Checked

            lbl_AddText2.Enabled = chbox_T1_AddText2.Checked
            tbox_AddText2.Enabled = chbox_T1_AddText2.Checked
        End If
        ' Print All follows the group box whether or not the group is enabled, so it greys out
        ' together with a deselected group.
        btn_T1_PrintAll.Enabled = gbox_T1.Enabled
    End Sub

    ''' <summary>
    ''' Same derivation as gbox_T1_Paint, for the T2 controls, using the singular rider name and
    ''' phone boxes.
    ''' </summary>
    Private Sub gbox_T2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles gbox_T2.Paint
        If gbox_T2.Enabled = True Then
            rbtn_T2_StdHeading.Enabled = chbox_T2_Heading.Checked
            rbtn_T2_CustHeading.Enabled = chbox_T2_Heading.Checked
            chbox_T2_RiderPhone.Enabled = chbox_T2_RiderName.Checked

            lbl_HeadingText.Enabled = rbtn_T2_CustHeading.Checked
            tbox_HeadingText.Enabled = rbtn_T2_CustHeading.Checked

            lbl_AddText1.Enabled = chbox_T2_AddText1.Checked
            tbox_AddText1.Enabled = chbox_T2_AddText1.Checked

            lbl_AddText2.Enabled = chbox_T2_AddText2.Checked
            tbox_AddText2.Enabled = chbox_T2_AddText2.Checked
        End If
        btn_T2_PrintAll.Enabled = gbox_T2.Enabled
    End Sub

    ''' <summary>
    ''' Same derivation for the P1 controls; it re-enables the heading style radio buttons and rider
    ''' phones that PrepareScreenForPair disabled whenever the matching boxes are checked.
    ''' </summary>
    Private Sub gbox_P1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles gbox_P1.Paint
        If gbox_P1.Enabled = True Then
            rbtn_P1_StdHeading.Enabled = chbox_P1_Heading.Checked
            rbtn_P1_CustHeading.Enabled = chbox_P1_Heading.Checked
            chbox_P1_RiderPhones.Enabled = chbox_P1_RiderNames.Checked

            lbl_HeadingText.Enabled = rbtn_P1_CustHeading.Checked
            tbox_HeadingText.Enabled = rbtn_P1_CustHeading.Checked

            lbl_AddText1.Enabled = chbox_P1_AddText1.Checked
            tbox_AddText1.Enabled = chbox_P1_AddText1.Checked

            lbl_AddText2.Enabled = chbox_P1_AddText2.Checked
            tbox_AddText2.Enabled = chbox_P1_AddText2.Checked
        End If
        ' Print All for pair 1 tracks gbox_P1.Enabled as set by rbtn_xx_CheckedChanged.
        btn_P1_PrintAll.Enabled = gbox_P1.Enabled
    End Sub

End Class
