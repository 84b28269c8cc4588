Imports GemBox.Spreadsheet

Partial Class frm_Worker
    Inherits System.Windows.Forms.Form


    Private Sub ConfigureCtrlPanel()
        'Define some local constants to Shape the Object
        Dim spSessionFont As New Drawing.Font("Arial", 14, CType(FontStyle.Italic + FontStyle.Bold, FontStyle))     'Font employed for the Top Headings of the Control Panel
        Dim spSFFont As New Drawing.Font("Arial", 14, CType(FontStyle.Italic + FontStyle.Bold, FontStyle))          'Font employed for the Sessions, Semi-Finals and Finals Labels
        Dim spSessionFont_SemiFinals As New Drawing.Font("Arial", 10, CType(FontStyle.Italic + FontStyle.Bold, FontStyle))         'Font employed for the Command Buttons
        Dim spSessionFont_Finals As New Drawing.Font("Arial", 10, CType(FontStyle.Italic + FontStyle.Bold, FontStyle))             'Font employed for the Combo Boxes

        '------------------------------------
        Dim spCmdButtonFont As New Drawing.Font("Arial", 10, CType(FontStyle.Italic + FontStyle.Bold, FontStyle))           'Font employed for the Radio Buttons
        Dim spNumLinesFont As New Drawing.Font("Arial", 10, CType(FontStyle.Italic + FontStyle.Bold, FontStyle))            'Font employed for the Number of Lines Labels
        Dim spCmdButtonSize As New System.Drawing.Size(65, 26)
        Dim spCmdButtonSize2 As New System.Drawing.Size(130, 26)
        Dim spCmdButtonSize3 As New System.Drawing.Size(165, 26)
        Dim spVertSpace_Button As Integer = 80
        Dim spLargeVertSpace As Integer = 145

        'Font for the Note line on the Forms
        Dim spNoteFont As New Drawing.Font("Arial", 10, CType(FontStyle.Regular, FontStyle))                 'Font employed for the Notes of the Main Pageform
        Dim spTopButtonHeight As Integer = 0   'The largest of the Buttons following page title and info and before the Session Text box

        Dim t As Integer = 10   'Height for the first Session label
        Dim x As Integer = 20     'LH Starting point as well !

        'Heading Line
        lbl_Heading.Location = New System.Drawing.Point(20, 20)
        lbl_Heading.Font = New System.Drawing.Font("Arial", 20, CType(FontStyle.Italic + FontStyle.Bold, FontStyle))

        ' Any other FormType leaves the heading text unchanged.
        Select Case FormType

            Case "AP"
                lbl_Heading.Text = txtF07T322           'Added 2012.10.26 to give access to access the new language features

            Case "AR"
                lbl_Heading.Text = txtF07T302           'Added 2012.10.26 to read and set-up the Club - Location text

        End Select

        'Get the components for the Heading; i.e. Session, Semi-Finals and Finals
        '--------------------------------------------------------------------------
        lbl_Sessions.Text = "Sessions:"
        lbl_SemiFinals.Text = "Semi-Finals:"
        lbl_Finals.Text = "Finals:"

        'Get the Button Command Texts
        '----------------------------
        btn_PrintSes.Text = "Print"
        btn_PrintSF.Text = "Print"
        btn_PrintFin.Text = "Print"
        '
        btn_DeleteSes.Text = "Delete Content"
        btn_DeleteSF.Text = "Delete Content"
        btn_DeleteFin.Text = "Delete Content"
        '
        btn_ResetSes.Text = "Reset Heats && Lines"
        btn_ResetSF.Text = "Reset Heats && Lines"
        btn_ResetFin.Text = "Reset Heats && Lines"

        'Apply this Fonts to their resp.
        '-------------------------------
        lbl_Sessions.Font = spSFFont
        lbl_SemiFinals.Font = spSFFont
        lbl_Finals.Font = spSFFont
        '
        rbtn_NormalSes.Font = spCmdButtonFont
        rbtn_NormalSF.Font = spCmdButtonFont
        rbtn_NormalFin.Font = spCmdButtonFont
        '
        rbtn_DoubleSes.Font = spCmdButtonFont
        rbtn_DoubleSF.Font = spCmdButtonFont
        rbtn_DoubleFin.Font = spCmdButtonFont
        '
        cbox_NumLinesSes.Font = spSessionFont_Finals
        cbox_NumLinesSF.Font = spSessionFont_Finals
        cbox_NumLinesFin.Font = spSessionFont_Finals
        '
        lbl_NumLinesSes.Font = spNumLinesFont
        lbl_NumLinesSF.Font = spNumLinesFont
        lbl_NumLinesFin.Font = spNumLinesFont
        '
        cbox_1stPopulateSes.Font = spSessionFont_Finals
        cbox_1stPopulateSF.Font = spSessionFont_Finals
        cbox_1stPopulateFin.Font = spSessionFont_Finals
        '
        cbox_2ndPopulateSes.Font = spSessionFont_Finals
        cbox_2ndPopulateSF.Font = spSessionFont_Finals
        cbox_2ndPopulateFin.Font = spSessionFont_Finals
        '
        btn_PrintSes.Font = spSessionFont_SemiFinals
        btn_PrintSF.Font = spSessionFont_SemiFinals
        btn_PrintFin.Font = spSessionFont_SemiFinals
        '
        btn_DeleteSes.Font = spSessionFont_SemiFinals
        btn_DeleteSF.Font = spSessionFont_SemiFinals
        btn_DeleteFin.Font = spSessionFont_SemiFinals
        '
        btn_ResetSes.Font = spSessionFont_SemiFinals
        btn_ResetSF.Font = spSessionFont_SemiFinals
        btn_ResetFin.Font = spSessionFont_SemiFinals


        'Align the Button Texts
        '-------------------------------
        btn_PrintSes.TextAlign = ContentAlignment.MiddleCenter
        btn_PrintSF.TextAlign = ContentAlignment.MiddleCenter
        btn_PrintFin.TextAlign = ContentAlignment.MiddleCenter
        '
        btn_DeleteSes.TextAlign = ContentAlignment.MiddleCenter
        btn_DeleteSF.TextAlign = ContentAlignment.MiddleCenter
        btn_DeleteFin.TextAlign = ContentAlignment.MiddleCenter
        '
        btn_ResetSes.TextAlign = ContentAlignment.MiddleCenter
        btn_ResetSF.TextAlign = ContentAlignment.MiddleCenter
        btn_ResetFin.TextAlign = ContentAlignment.MiddleCenter

        'Adjust the Button Sizes
        '-----------------------
        btn_PrintSes.Size = spCmdButtonSize
        btn_PrintSF.Size = spCmdButtonSize
        btn_PrintFin.Size = spCmdButtonSize
        '
        btn_DeleteSes.Size = spCmdButtonSize2
        btn_DeleteSF.Size = spCmdButtonSize2
        btn_DeleteFin.Size = spCmdButtonSize2
        '
        btn_ResetSes.Size = spCmdButtonSize3
        btn_ResetSF.Size = spCmdButtonSize3
        btn_ResetFin.Size = spCmdButtonSize3

        'and the Drop Down width for the 1st and 2nd poplutation items
        '--------------------------------------------------------------
        cbox_1stPopulateSes.Width = spLargeVertSpace
        cbox_1stPopulateSF.Width = spLargeVertSpace
        cbox_1stPopulateFin.Width = spLargeVertSpace
        '
        cbox_2ndPopulateSes.Width = spLargeVertSpace
        cbox_2ndPopulateSF.Width = spLargeVertSpace
        cbox_2ndPopulateFin.Width = spLargeVertSpace


        'And now, let build the Control Panel
        Dim L_lbl2rbtn As Integer = 15          'Separation between Labels and Radio Buttons
        Dim rbtn2Combobox As Integer = 40       'Separations between Radio Buttons and Combo Boxes
        Dim Session_H As Integer = 5            'Horizontal starting point of each Row
        Dim NormalSes_L As Integer 'Horizontal Location for the Normal Label for Session
        Dim DoubleSes_L As Integer 'Horizontal Location for the Double Label for Session
        Dim NumLinesSes_L As Integer
        Dim lblNumLinesSes_L As Integer 'Horizontal Location for the Number of Lines Label
        Dim pop1Ses_L As Integer 'Horizontal Location for the 1st Population Combo Box
        Dim pop2Ses_L As Integer 'Horizontal Location for the 2nd Population Combo Box
        Dim cmdPrintSes_L As Integer 'Horizontal Location for the command button ...
        Dim cmdDeleteSes_L As Integer
        Dim cmdResetSes_L As Integer


        'Give to each of these Label a desired location  ... SEssion View
        '----------------------------------------------------------------
        NormalSes_L = Session_H + ControlTextWidth(lbl_SemiFinals) + L_lbl2rbtn
        DoubleSes_L = NormalSes_L + rbtn_NormalSes.Width + L_lbl2rbtn
        NumLinesSes_L = DoubleSes_L + rbtn_DoubleSes.Width + L_lbl2rbtn
        ' The line-count label sits directly after its combo box, with no gap.
        lblNumLinesSes_L = NumLinesSes_L + cbox_NumLinesSes.Width
        pop1Ses_L = lblNumLinesSes_L + ControlTextWidth(lbl_NumLinesSes) + rbtn2Combobox
        pop2Ses_L = pop1Ses_L + cbox_1stPopulateSes.Width + L_lbl2rbtn
        cmdPrintSes_L = pop2Ses_L + cbox_2ndPopulateSes.Width + rbtn2Combobox
        ' Offsets use the size constants applied above. With Print at P, Delete sits at P + 65 +
        ' 15 = P + 80 and Reset at P + 80 + 130 + 15 = P + 225.
        cmdDeleteSes_L = cmdPrintSes_L + spCmdButtonSize.Width + L_lbl2rbtn
        cmdResetSes_L = cmdDeleteSes_L + spCmdButtonSize2.Width + L_lbl2rbtn

        'Info Text
        '------------
        tbox_Info.ReadOnly = True
        tbox_Info.TabStop = False
        tbox_Info.BorderStyle = BorderStyle.None
        tbox_Info.BackColor = spFormCtrlBackColour
        tbox_Info.Font = spNoteFont
        ' Reads the heading width after its text and font are set, so the info box starts 50 to
        ' the right of the rendered heading.
        tbox_Info.Location = New System.Drawing.Point(lbl_Heading.Location.X + lbl_Heading.Width + 50, lbl_Heading.Location.Y)
        tbox_Info.Width = 700
        tbox_Info.Height = 40

        'Info Content
        Select Case FormType

            Case "AP"
                tbox_Info.Text = txtF07T331             'Added 2012.10.29 to give access to access the new language features

            Case "AR"
                tbox_Info.Text = txtF07T311             'Added 2012.10.16 to Set - Up Text Box 'Official within Clubs acquired at the "State Level +" for the respective Club 

        End Select


        'Set-up the Top Headings Boxes for Number of Officials, Distribution and Actions
        '--------------------------------------------------------------------------------
        tbox_Heading1.ReadOnly = True
        tbox_Heading1.TabStop = False
        tbox_Heading1.BorderStyle = BorderStyle.None
        tbox_Heading1.BackColor = spFormCtrlBackColour
        tbox_Heading1.Font = spSessionFont
        tbox_Heading1.TextAlign = HorizontalAlignment.Center
        tbox_Heading1.Text = "----- Number of Officials -----"

        tbox_Heading2.ReadOnly = True
        tbox_Heading2.TabStop = False
        tbox_Heading2.BorderStyle = BorderStyle.None
        tbox_Heading2.BackColor = spFormCtrlBackColour
        tbox_Heading2.Font = spSessionFont
        tbox_Heading2.TextAlign = HorizontalAlignment.Center
        tbox_Heading2.Text = "----- Distribution of Officials -----"

        tbox_Heading3.ReadOnly = True
        tbox_Heading3.TabStop = False
        tbox_Heading3.BorderStyle = BorderStyle.None
        tbox_Heading3.BackColor = spFormCtrlBackColour
        tbox_Heading3.Font = spSessionFont
        tbox_Heading3.TextAlign = HorizontalAlignment.Center
        tbox_Heading3.Text = "------------------------- Actions -------------------------"


        'Adjust their location
        '---------------------
        lbl_Sessions.Location = New System.Drawing.Point(Session_H, t)
        ' The small vertical offsets (+2 radio, +5 label, -1 button) line up controls of different
        ' heights on one row.
        rbtn_NormalSes.Location = New System.Drawing.Point(NormalSes_L, t + 2)
        rbtn_DoubleSes.Location = New System.Drawing.Point(DoubleSes_L, t + 2)
        cbox_NumLinesSes.Location = New System.Drawing.Point(NumLinesSes_L, t)
        lbl_NumLinesSes.Location = New System.Drawing.Point(lblNumLinesSes_L, t + 5)
        cbox_1stPopulateSes.Location = New System.Drawing.Point(pop1Ses_L, t)
        cbox_2ndPopulateSes.Location = New System.Drawing.Point(pop2Ses_L, t)
        btn_PrintSes.Location = New System.Drawing.Point(cmdPrintSes_L, t - 1)
        btn_DeleteSes.Location = New System.Drawing.Point(cmdDeleteSes_L, t - 1)
        btn_ResetSes.Location = New System.Drawing.Point(cmdResetSes_L, t - 1)

        'Same for the Semi - Finals, if any ..
        '-------------------------------------
        If Comp.NumSemiFinals > 0 Then
            ' Each row sits at the same t because it is placed inside its own panel; the panels
            ' are stacked further down.
            lbl_SemiFinals.Location = New System.Drawing.Point(Session_H, t)
            rbtn_NormalSF.Location = New System.Drawing.Point(NormalSes_L, t + 2)
            rbtn_DoubleSF.Location = New System.Drawing.Point(DoubleSes_L, t + 2)
            cbox_NumLinesSF.Location = New System.Drawing.Point(NumLinesSes_L, t)
            lbl_NumLinesSF.Location = New System.Drawing.Point(lblNumLinesSes_L, t + 5)
            cbox_1stPopulateSF.Location = New System.Drawing.Point(pop1Ses_L, t)
            cbox_2ndPopulateSF.Location = New System.Drawing.Point(pop2Ses_L, t)
            btn_PrintSF.Location = New System.Drawing.Point(cmdPrintSes_L, t - 1)
            btn_DeleteSF.Location = New System.Drawing.Point(cmdDeleteSes_L, t - 1)
            btn_ResetSF.Location = New System.Drawing.Point(cmdResetSes_L, t - 1)
        End If

        'Same for the Finals
        '-------------------
        If Comp.NumFinals > 0 Then
            lbl_Finals.Location = New System.Drawing.Point(Session_H, t)
            rbtn_NormalFin.Location = New System.Drawing.Point(NormalSes_L, t + 2)
            rbtn_DoubleFin.Location = New System.Drawing.Point(DoubleSes_L, t + 2)
            cbox_NumLinesFin.Location = New System.Drawing.Point(NumLinesSes_L, t)
            lbl_NumLinesFin.Location = New System.Drawing.Point(lblNumLinesSes_L, t + 5)
            cbox_1stPopulateFin.Location = New System.Drawing.Point(pop1Ses_L, t)
            cbox_2ndPopulateFin.Location = New System.Drawing.Point(pop2Ses_L, t)
            btn_PrintFin.Location = New System.Drawing.Point(cmdPrintSes_L, t - 1)
            btn_DeleteFin.Location = New System.Drawing.Point(cmdDeleteSes_L, t - 1)
            btn_ResetFin.Location = New System.Drawing.Point(cmdResetSes_L, t - 1)
        End If


        'To define the Panel Borders
        pnl_Sessions.BorderStyle = BorderStyle.FixedSingle
        pnl_SemiFinals.BorderStyle = BorderStyle.FixedSingle
        pnl_Finals.BorderStyle = BorderStyle.FixedSingle


        'Now, that we have defined the Control Panel ... Let's get the real final ending position for the Text Boxes
        Dim dh As Integer = lbl_Heading.Location.Y + lbl_Heading.Height + 25                       'Added the height of the Text Box = 25

        'The Top Heading Labels
        tbox_Heading1.Location = New System.Drawing.Point(x + NormalSes_L, dh)                  'Incharge of the Heading 1
        ' The widths span each column group: the number block, the two distribution boxes, and the
        ' three action buttons.
        tbox_Heading1.Width = (lblNumLinesSes_L + ControlTextWidth(lbl_NumLinesSes)) - NormalSes_L    'from the start to end of NumLines Label

        tbox_Heading2.Location = New System.Drawing.Point(x + pop1Ses_L, dh)                   'Incharge of the Heading 2
        tbox_Heading2.Width = (pop2Ses_L + cbox_2ndPopulateSes.Width) - pop1Ses_L    'from after the start to end of Separation Combo Box

        tbox_Heading3.Location = New System.Drawing.Point(x + cmdPrintSes_L, dh)              'Incharge of the Heading 3
        tbox_Heading3.Width = cmdResetSes_L + btn_ResetSes.Width - cmdPrintSes_L           'from after the start to end of Actions Command Buttons


        'Now, that we have defined the Control Panel ... Let's get the real starting position for the Text Boxes
        dh = tbox_Heading1.Location.Y + tbox_Heading1.Height + 5                    'Height to start after the Header Box(es)

        'The Session 
        pnl_Sessions.Location = New System.Drawing.Point(x, dh)
        ' Width ends after the Reset button (165) plus a 10 margin. Example: Reset at 700 gives
        ' 875.
        pnl_Sessions.Width = cmdResetSes_L + spCmdButtonSize3.Width + t
        pnl_Sessions.Height = t + cbox_1stPopulateSes.Height + t
        dh = pnl_Sessions.Location.Y + pnl_Sessions.Height + 5

        'The Semi_Finals
        If Comp.NumSemiFinals > 0 Then
            pnl_SemiFinals.Location = New System.Drawing.Point(x, dh)
            pnl_SemiFinals.Width = pnl_Sessions.Width
            pnl_SemiFinals.Height = pnl_Sessions.Height
            dh = pnl_SemiFinals.Location.Y + pnl_SemiFinals.Height + 5
        Else
            pnl_SemiFinals.Visible = False
        End If

        'Same for the Finals, if any ..
        '------------------------------
        If Comp.NumFinals > 0 Then
            pnl_Finals.Location = New System.Drawing.Point(x, dh)
            pnl_Finals.Width = pnl_Sessions.Width
            pnl_Finals.Height = pnl_Sessions.Height
            dh = pnl_Finals.Location.Y + pnl_Finals.Height + 5
        Else
            pnl_Finals.Visible = False
        End If


        'To set-up some values for the Form - Sessions Data Controls
        '-----------------------------------------------------------
        pnl_FormCtrl.Height = dh + 15


        'To determine the Vertical Space available for the Form Data
        '-----------------------------------------------------------
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        'Max Number of Lines used all over the Comp.
        '------------------------------------------------------
        wwMaxNumOssLines = 0
        ' wwNumHeats must be filled before this runs, since it bounds the heat loop for each
        ' session.
        For i = 1 To Comp.TotNumSessions()
            For j = 1 To wwNumHeats(i)
                If wwMaxNumOssLines < Comp.OssNumLines(i, j) Then
                    wwMaxNumOssLines = Comp.OssNumLines(i, j)
                End If
            Next j
        Next i

        'Now some minor change
        '------------------------
        For k = 1 To 2 * wwMaxNumOssLines
            cbox_NumLinesSes.Items.Add(k.ToString)
            cbox_NumLinesSF.Items.Add(k.ToString)
            cbox_NumLinesFin.Items.Add(k.ToString)
        Next k
        ' MaxDropDownItems accepts only 1 to 100, so at least one line must exist somewhere and
        ' the maximum may not exceed 50.
        cbox_NumLinesSes.MaxDropDownItems = 2 * wwMaxNumOssLines
        cbox_NumLinesSF.MaxDropDownItems = 2 * wwMaxNumOssLines
        cbox_NumLinesFin.MaxDropDownItems = 2 * wwMaxNumOssLines

    End Sub


    ''' <summary>
    ''' HeatDescriptionArray must already be sized to hold indexes 0 to 9. Entry n is listed at
    ''' position n + 1.
    ''' </summary>
    Private Sub CreateDistributionDropDownValues()
        'The following constant values are defined in the language module ..
        HeatDescriptionArray(0) = txtF07T350
        HeatDescriptionArray(1) = txtF07T351
        HeatDescriptionArray(2) = txtF07T352
        HeatDescriptionArray(3) = txtF07T353
        HeatDescriptionArray(4) = txtF07T354
        HeatDescriptionArray(5) = txtF07T355
        HeatDescriptionArray(6) = txtF07T356
        HeatDescriptionArray(7) = txtF07T357
        HeatDescriptionArray(8) = txtF07T358
        HeatDescriptionArray(9) = txtF07T359
    End Sub


    'To populate the dropdown menus for the the Distribution of the Official Participating
    '-------------------------------------------------------------------------------------
    Private Sub PopulateDistributionComboBoxs()
        'Populate the two needed combo boxes with
        Dim ldx As Integer
        Dim jdx As Integer
        Dim y As Integer = 10
        Dim max As Integer

        'Session
        max = y   ' Use a topic Variable
        If max > wwNumHeats(1) Then max = wwNumHeats(1)
        '
        'Clearing the previous entries
        cbox_1stPopulateSes.Items.Clear()
        cbox_2ndPopulateSes.Items.Clear()

        For ldx = 1 To max
            ' HeatDescriptionArray must already be filled by CreateDistributionDropDownValues.
            ' When there are zero heats, the lists stay empty.
            cbox_1stPopulateSes.Items.Add(HeatDescriptionArray(ldx - 1).ToString)        '10/4 Change to Number with Language File
            cbox_2ndPopulateSes.Items.Add(HeatDescriptionArray(ldx - 1).ToString)
        Next ldx

        'Semi-Finals ...
        If Comp.NumSemiFinals > 0 Then
            max = y   ' Use a topic Variable
            ' For semi-finals and finals, the first one's heat count sets the list length.
            If max > wwNumHeats(Comp.FirstSemiFinal()) Then max = wwNumHeats(Comp.FirstSemiFinal())
            '
            'Clearing the previous entries
            cbox_1stPopulateSF.Items.Clear()
            cbox_2ndPopulateSF.Items.Clear()

            For jdx = 1 To max
                cbox_1stPopulateSF.Items.Add(HeatDescriptionArray(jdx - 1).ToString)          '10/4 Change to Number with Language File
                cbox_2ndPopulateSF.Items.Add(HeatDescriptionArray(jdx - 1).ToString)
            Next jdx
        End If

        'Finals ...
        If Comp.NumFinals > 0 Then
            Dim kdx As Integer
            max = y   ' Use a topic Variable
            If max > wwNumHeats(Comp.FirstFinal()) Then max = wwNumHeats(Comp.FirstFinal())
            '
            'Clearing the previous entries
            cbox_1stPopulateFin.Items.Clear()
            cbox_2ndPopulateFin.Items.Clear()

            For kdx = 1 To max
                cbox_1stPopulateFin.Items.Add(HeatDescriptionArray(kdx - 1).ToString)         '10/4 Change to Number with Language File
                cbox_2ndPopulateFin.Items.Add(HeatDescriptionArray(kdx - 1).ToString)
            Next kdx
        End If

    End Sub


    Private Sub ApplyLanguage()
        'Define some Constant Values for the ToolTip overall Dynamic form
        ttip_CtrlButton.IsBalloon = True
        ' AutoPopDelay is in milliseconds.
        ttip_CtrlButton.AutoPopDelay = 20000         '20 sec.

        ttip_CtrlButton.ToolTipTitle = "This page is Dynamic"

    End Sub


    Private Sub CreateLables()
        'First, let create the needed headings labels for Session and Heat
        '------------------------------------------------------------------------
        ReDim lbl_Session(Comp.LastFinal())
        ReDim lbl_Heat(Comp.LastFinal(), MaxNumHeats)
        'And then Some labels required for Sessions and Heats
        'For the SDS control Cells Sessions Information
        For i As Integer = 1 To Comp.NumSessions
            lbl_Session(i) = New System.Windows.Forms.Label
            lbl_Session(i).AutoSize = True
            lbl_Session(i).Font = FontSessionLabel
            lbl_Session(i).Text = "Session " & i
            Me.pnl_FormData.Controls.Add(lbl_Session(i))

            For j As Integer = 1 To wwNumHeats(i)
                lbl_Heat(i, j) = New System.Windows.Forms.Label
                lbl_Heat(i, j).AutoSize = True
                lbl_Heat(i, j).Font = FontHeatLabel
                lbl_Heat(i, j).Text = "Heat " & j
                Me.pnl_FormData.Controls.Add(lbl_Heat(i, j))
            Next j
        Next i

        'Same for the Semi Finals, if any  ....
        If Comp.NumSemiFinals = 1 Then ' one Semi-Final
            For i As Integer = Comp.FirstSemiFinal() To Comp.LastSemiFinal()
                lbl_Session(i) = New System.Windows.Forms.Label
                lbl_Session(i).AutoSize = True
                lbl_Session(i).Font = FontSessionLabel
                lbl_Session(i).Text = "Semi-Finals"
                Me.pnl_FormData.Controls.Add(lbl_Session(i))
                '
                For j As Integer = 1 To wwNumHeats(i)
                    lbl_Heat(i, j) = New System.Windows.Forms.Label
                    lbl_Heat(i, j).AutoSize = True
                    lbl_Heat(i, j).Font = FontHeatLabel
                    lbl_Heat(i, j).Text = "Semi-Final " & j
                    Me.pnl_FormData.Controls.Add(lbl_Heat(i, j))
                Next j
            Next i
        End If

        'And for the Finals, if any  ...
        For i As Integer = Comp.FirstFinal() To Comp.LastFinal()
            lbl_Session(i) = New System.Windows.Forms.Label
            lbl_Session(i).AutoSize = True
            lbl_Session(i).Font = FontSessionLabel
            ' With more than one final, only the first and last get a text.
            If Comp.NumFinals = 1 Then '1 Final
                lbl_Session(i).Text = "Finals"
            Else
                If i = Comp.FirstFinal() Then '1st. Finals
                    lbl_Session(i).Text = "1st. Finals"
                End If
                If i = Comp.LastFinal() Then '2nd. Finals
                    lbl_Session(i).Text = "2nd. Finals"
                End If
            End If
            Me.pnl_FormData.Controls.Add(lbl_Session(i))
            '
            For j As Integer = 1 To wwNumHeats(i)
                lbl_Heat(i, j) = New System.Windows.Forms.Label
                lbl_Heat(i, j).AutoSize = True
                lbl_Heat(i, j).Font = FontHeatLabel
                ' FinalLetter is indexed by heat number, so it needs an entry up to the largest
                ' final heat count.
                lbl_Heat(i, j).Text = FinalLetter(j) & "-Final"
                Me.pnl_FormData.Controls.Add(lbl_Heat(i, j))
            Next j
        Next i

    End Sub


    Private Sub CreateOneMoreLine(ByVal cL As Integer, ByVal cWidth As Integer, ByVal cHeight As Integer)
        'Each line is composed of as many cells needed to input information for the event.
        'For the creation of new line they are done for each Session and Heat.
        ReDim Preserve tbox_Team(Comp.TotNumSessions(), MaxNumHeats, cL)
        For i As Integer = 1 To Comp.TotNumSessions()
            For j As Integer = 1 To wwNumHeats(i)
                tbox_Team(i, j, cL) = New System.Windows.Forms.TextBox
                tbox_Team(i, j, cL).Size = New System.Drawing.Size(cWidth, cHeight)
                ' Every cell shares one Leave handler, so this name is what identifies the cell,
                ' in the form session.heat.line, e.g. "2.3.4".
                tbox_Team(i, j, cL).AccessibleName = i & "." & j & "." & cL
                ' Cells start hidden and are positioned and shown later, so a half-built grid is
                ' never drawn.
                tbox_Team(i, j, cL).Visible = False   'To be visible later .. False at that point !!!! 
                AddHandler tbox_Team(i, j, cL).Leave, AddressOf CommonHandler_tbox_Leave
                Me.pnl_FormData.Controls.Add(tbox_Team(i, j, cL))
            Next j
        Next i

        'Establish the TAB Index for all the Created Cells
        For i As Integer = 1 To Comp.TotNumSessions()
            ' Tab order runs through every line of heat 1, then heat 2, within a block of 1000 per
            ' session. Example with 3 lines: session 2 heat 1 gets 2001 to 2003, and heat 2 starts
            ' at 2004. More than 999 cells in one session would spill into the next session's
            ' range.
            Dim TbTemp As Integer = 1000 * i
            For j As Integer = 1 To wwNumHeats(i)
                For k As Integer = 1 To cL
                    TbTemp = TbTemp + 1
                    tbox_Team(i, j, k).TabIndex = TbTemp
                Next k
            Next j
        Next i

        ' Records how many lines now exist, so the next call can pass this value plus one.
        wwNumCreatedTextBoxLines = cL
    End Sub

End Class
