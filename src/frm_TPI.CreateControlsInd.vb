Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

#Region "Create Controls - Individual Test"
    ''' <summary>
    ''' Builds the individual-test entry panels inside pnl_FormDataInfo: rider (unit), trainer,
    ''' ponies, parents/guardians, grooms, arena party, assistant referees, additional info and
    ''' national flag. Each panel is sized to fit its controls and then hidden. Nothing here makes a
    ''' panel visible.
    ''' </summary>
    Private Sub CreateControlsInd()
        ' lblBrush and tbBrush are Font objects, not brushes. lblBrush styles the large section
        ' titles and tbBrush styles the small captions above each box. Each font here is created
        ' once per call, and the same instance is then assigned to many controls.
        Dim lblBrush, tbBrush As Font
        Dim fontname As String
        ' fontNormalBrush and fontXLargeBrush are the only fonts given to text boxes in this
        ' method. A single-line box takes its height from its font, so the 20 pt boxes on the
        ' rider line are taller than every 10 pt box.
        Dim fontNormalBrush, fontLargeBrush, fontXLargeBrush As Font
        ' Each X position is chained from the right edge of the box to its left, and each panel
        ' width is taken from its rightmost box. So changing any of these widths moves every
        ' control to its right and widens that panel by the same number of pixels.
        Dim tboxWidth, tboxUnitNoWidth, tboxNameWidth, tboxUnitWidth, tboxColorWidth, tboxEmailWidth As Integer
        Dim labelWidth, pnlWidth, pnlHeight, tboxHeight As Integer
        Dim ppnlWidth As Integer
        Dim tboxPhoneWidth As Integer
        Dim tboxLicenceWidth, tboxAgeWidth, tboxHeightWidth As Integer
        Dim tboxCountApptWidth As Integer
        ' The one loop index serves every per-row loop. It also builds the ".i" suffix of each box
        ' Name, so array slot i and the suffix always agree.
        Dim i As Integer
        ' These hold the right edges of the two lines of the rider panel, so that the wider line
        ' can set the panel width.
        Dim tmpWidth1, tmpWidth2 As Integer

        ' All panels share this border style and background colour, so changing them here restyles
        ' every section at once.
        Dim tmpBorderStyle As BorderStyle = BorderStyle.None
        Dim tmpBackColor As System.Drawing.Color
        ' Beige is the only fill colour used here. Only the flag pictures get a visible border
        ' (FixedSingle), while every panel stays at BorderStyle.None.
        tmpBackColor = System.Drawing.Color.Beige

        'Set single form fonts/sizes/colours
        fontname = "Microsoft Sans Serif"
        ' The 16 pt bold italic font is for section titles, 10 pt bold italic for field captions,
        ' 20 pt for the rider's start number and name, and 10 pt regular for ordinary entry boxes.
        fontLargeBrush = New System.Drawing.Font(fontname, 16, FontStyle.Bold Or FontStyle.Italic)
        ' lblBrush has the same family, size and style as fontLargeBrush but is a separate
        ' instance. Every section title below is styled with lblBrush.
        lblBrush = New System.Drawing.Font(fontname, 16, FontStyle.Bold Or FontStyle.Italic)
        ' This 20 pt size also sets the height of the start-number box. The rider panel's lower
        ' line is placed 10 px below that box, so a different size here moves the lower line's Y
        ' and the panel height.
        fontXLargeBrush = New System.Drawing.Font(fontname, 20, FontStyle.Bold Or FontStyle.Italic)
        ' Every caption that sits above a box uses this font. Its AutoSize height decides how far
        ' down each box starts, because a box's Y is its caption's Y plus the caption's height.
        tbBrush = New System.Drawing.Font(fontname, 10, FontStyle.Bold Or FontStyle.Italic)
        fontNormalBrush = New System.Drawing.Font(fontname, 10, FontStyle.Regular)

        ' Widths are in pixels. labelWidth (80) is also used as the width of the club and licence
        ' entry boxes.
        tboxWidth = 400
        tboxUnitNoWidth = 150
        tboxUnitWidth = 100
        tboxHeight = 62
        ' The colour and name boxes share 150 px and the email box is 200 px. The name width is
        ' reused for the pony owner and for the arena party and assistant referee name columns.
        tboxColorWidth = 150
        tboxNameWidth = 150
        tboxEmailWidth = 200
        labelWidth = 80
        tboxLicenceWidth = 80
        tboxAgeWidth = 100
        tboxPhoneWidth = 100
        tboxHeightWidth = 60
        ' Only the two nationality boxes use this width. The first of them is later resized to the
        ' flag picture's width, so 150 px remains only on the hidden second box.
        tboxCountApptWidth = 150

        'Set up UNIT panel 
        ppnlWidth = 500
        ' pnlHeight is a height, but ppnlWidth and pnlHeight are used only by the additional-info
        ' box. pnlWidth is a separate working variable for the rider panel's width.
        pnlHeight = 50
        pnl2_Unit.BorderStyle = tmpBorderStyle
        pnl2_Unit.BackColor = tmpBackColor
        ' The panel is attached before its children are placed. Every Location below is relative
        ' to the panel that owns the control.
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_Unit)

        'Create/position 1st row of labels/textboxes
        lbl2_UnitName.Font = lblBrush
        ' The AutoSize width of this title fixes where the start-number box begins. If the title
        ' is W px wide, the start box lands at X = 5 + W + 10, and every later X on both rider
        ' lines shifts with it.
        lbl2_UnitName.Text = "Rider:"
        lbl2_UnitName.AutoSize = True
        Me.pnl2_Unit.Controls.Add(lbl2_UnitName)

        ' The club caption uses the small caption font and sits on the first line, above the club
        ' box at the far right.
        lbl2_UnitClub.Font = tbBrush
        lbl2_UnitClub.Text = "Club:"
        lbl2_UnitClub.AutoSize = True
        Me.pnl2_Unit.Controls.Add(lbl2_UnitClub)

        'Second Row Labels
        lbl2_RiderLicence.Font = tbBrush
        lbl2_RiderLicence.Text = "Licence:"
        lbl2_RiderLicence.AutoSize = True
        Me.pnl2_Unit.Controls.Add(lbl2_RiderLicence)

        lbl2_RiderAge.Font = tbBrush
        lbl2_RiderAge.Text = "Age/Born:"
        lbl2_RiderAge.AutoSize = True
        Me.pnl2_Unit.Controls.Add(lbl2_RiderAge)

        'Third Row Label                                      
        lbl2_UnitColor.Font = tbBrush
        ' Although it is set up after the second-line captions, the colour caption is placed on
        ' the first line, at Y 2, right after the rider name box.
        lbl2_UnitColor.Text = "Riding Colour:"
        lbl2_UnitColor.AutoSize = True
        Me.pnl2_Unit.Controls.Add(lbl2_UnitColor)

        'Fourth Row Labels
        lbl2_UnitPhone.Font = tbBrush
        ' The phone, email and height captions share the lower line with licence and age. Each
        ' takes its Y from the caption before it, which ultimately comes from the licence caption.
        lbl2_UnitPhone.Text = "Phone:"
        lbl2_UnitPhone.AutoSize = True
        Me.pnl2_Unit.Controls.Add(lbl2_UnitPhone)

        lbl2_UnitEmail.Font = tbBrush
        lbl2_UnitEmail.Text = "Email:"
        lbl2_UnitEmail.AutoSize = True
        Me.pnl2_Unit.Controls.Add(lbl2_UnitEmail)

        lbl2_RiderHeight.Font = tbBrush
        lbl2_RiderHeight.Text = "Height:"
        lbl2_RiderHeight.AutoSize = True
        Me.pnl2_Unit.Controls.Add(lbl2_RiderHeight)

        'Fifth Row Labels
        lbl2_RiderWeight.Font = tbBrush
        ' The weight caption follows the height box on that same lower line. The rider panel has
        ' only two lines of controls.
        lbl2_RiderWeight.Text = "Weight:"
        lbl2_RiderWeight.AutoSize = True
        Me.pnl2_Unit.Controls.Add(lbl2_RiderWeight)

        'First two elements at the beginning of the first row
        tbox2_RiderStartNum(1) = New TextBox
        ' The start number is slot 1 of an array, like the licence, age, height and weight boxes.
        ' In this method only slot 1 of those rider arrays is created.
        tbox2_RiderStartNum(1).Font = fontXLargeBrush
        ' The start-number box width comes from tboxHeight (62), giving a narrow box sized for a
        ' short number.
        tbox2_RiderStartNum(1).Width = tboxHeight
        ' The start number is display-only. ReadOnly and TabStop False keep it out of editing and
        ' tab order, and it gets no handlers.
        tbox2_RiderStartNum(1).ReadOnly = True
        tbox2_RiderStartNum(1).TabStop = False
        tbox2_RiderStartNum(1).TextAlign = HorizontalAlignment.Center
        Me.pnl2_Unit.Controls.Add(tbox2_RiderStartNum(1))

        ' Every editable box gets the three shared handlers. Its Name, "Field.index", is the only
        ' per-box value set here that tells them apart. Keep the pattern, and keep the index
        ' matching the array slot.
        tbox2_UnitName.Name = "UnitName" & "." & 1
        ' At 400 px the rider name box is the widest box here. Its right edge decides where the
        ' colour and club columns begin.
        tbox2_UnitName.Font = fontXLargeBrush
        tbox2_UnitName.Width = tboxWidth
        ' The rider name box is wired to the Unit handlers, not the shared SubData ones, and has
        ' no Leave handler.
        AddHandler tbox2_UnitName.MouseDown, AddressOf Me.Handler_tbox_Unit_MouseDown
        ' These two Unit handlers, not the shared trio, receive the "UnitName.1" box. Whatever the
        ' box does on click or keypress is decided in those two methods.
        AddHandler tbox2_UnitName.KeyPress, AddressOf Me.Handler_tbox_Unit_KeyPress
        Me.pnl2_Unit.Controls.Add(tbox2_UnitName)

        'Remaining rows 1-5
        tbox2_UnitColor.Name = "UnitColor" & "." & 1
        ' The colour, club, phone and email boxes are existing single fields that are only styled,
        ' named and wired here. The licence, age, height and weight boxes are array slots created
        ' with New.
        tbox2_UnitColor.Font = fontNormalBrush
        tbox2_UnitColor.Width = tboxColorWidth
        AddHandler tbox2_UnitColor.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitColor.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitColor.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_Unit.Controls.Add(tbox2_UnitColor)

        ' Four club boxes are built in this method, named "UnitClub", "TrainerClub",
        ' "ArenaPartyClub" and "AssRefClub". For the shared handlers, that prefix is the only
        ' thing that sets these boxes apart.
        tbox2_UnitClub.Name = "UnitClub" & "." & 1
        tbox2_UnitClub.Font = fontNormalBrush
        tbox2_UnitClub.Width = labelWidth
        AddHandler tbox2_UnitClub.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitClub.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitClub.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_Unit.Controls.Add(tbox2_UnitClub)

        ' Creating a new TextBox replaces whatever slot 1 held before. It also means the box has
        ' no parent until the Controls.Add at the end of this block.
        tbox2_RiderLicence(1) = New TextBox
        tbox2_RiderLicence(1).Name = "RiderLicence" & "." & 1
        tbox2_RiderLicence(1).Font = fontNormalBrush
        tbox2_RiderLicence(1).Width = labelWidth
        AddHandler tbox2_RiderLicence(1).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_RiderLicence(1).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_RiderLicence(1).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_Unit.Controls.Add(tbox2_RiderLicence(1))

        ' The age box is 100 px, the same width used for the trainer, pony and assistant referee
        ' age boxes, so the "Age/Born:" columns line up in width across panels.
        tbox2_RiderAge(1) = New TextBox
        tbox2_RiderAge(1).Name = "RiderAge" & "." & 1
        tbox2_RiderAge(1).Font = fontNormalBrush
        tbox2_RiderAge(1).Width = tboxAgeWidth
        AddHandler tbox2_RiderAge(1).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_RiderAge(1).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_RiderAge(1).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_Unit.Controls.Add(tbox2_RiderAge(1))

        ' The rider's phone and email are entered in these pnl2_Unit boxes. The separate hidden
        ' phone and email slots created further down are not wired to any handler.
        tbox2_UnitPhone.Name = "UnitPhone" & "." & 1
        tbox2_UnitPhone.Font = fontNormalBrush
        tbox2_UnitPhone.Width = tboxPhoneWidth
        AddHandler tbox2_UnitPhone.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitPhone.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitPhone.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_Unit.Controls.Add(tbox2_UnitPhone)

        tbox2_UnitEmail.Name = "UnitEmail" & "." & 1
        tbox2_UnitEmail.Font = fontNormalBrush
        tbox2_UnitEmail.Width = tboxEmailWidth
        AddHandler tbox2_UnitEmail.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitEmail.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitEmail.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_Unit.Controls.Add(tbox2_UnitEmail)

        ' The height box is 60 px, and its right edge ends the second term compared for the panel
        ' width below.
        tbox2_RiderHeight(1) = New TextBox
        tbox2_RiderHeight(1).Name = "RiderHeight" & "." & 1
        tbox2_RiderHeight(1).Font = fontNormalBrush
        tbox2_RiderHeight(1).Width = tboxHeightWidth
        AddHandler tbox2_RiderHeight(1).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_RiderHeight(1).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_RiderHeight(1).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_Unit.Controls.Add(tbox2_RiderHeight(1))

        ' The weight box is the last control on the lower line. Its bottom edge, not the start
        ' number's, sets the rider panel height.
        tbox2_RiderWeight(1) = New TextBox
        tbox2_RiderWeight(1).Name = "RiderWeight" & "." & 1
        tbox2_RiderWeight(1).Font = fontNormalBrush
        ' 60 is the same value as tboxHeightWidth.
        tbox2_RiderWeight(1).Width = 60
        AddHandler tbox2_RiderWeight(1).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_RiderWeight(1).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_RiderWeight(1).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_Unit.Controls.Add(tbox2_RiderWeight(1))

        'Also add rider name field as hidden text box. **Note: Do not allow user editing. 
        tbox2_RiderName(1) = New TextBox
        ' These rider fields go into pnl2_Riders, not pnl2_Unit, and are hidden right after. They
        ' get no Name and no handlers, so nothing typed here passes through the shared editing
        ' handlers.
        Me.pnl2_Riders.Controls.Add(tbox2_RiderName(1))
        ' These rider slots have no Field.index Name, and this method never adds pnl2_Riders to
        ' any container. Setting Visible to False right after the Add keeps them hidden inside
        ' that panel.
        tbox2_RiderName(1).Visible = False
        ' The club, phone and email slots follow the same create, add and hide pattern as the name
        ' slot. Only slot 1 of each array is filled.
        tbox2_RiderClub(1) = New TextBox
        Me.pnl2_Riders.Controls.Add(tbox2_RiderClub(1))
        tbox2_RiderClub(1).Visible = False
        tbox2_RiderPhone(1) = New TextBox
        Me.pnl2_Riders.Controls.Add(tbox2_RiderPhone(1))
        tbox2_RiderPhone(1).Visible = False
        tbox2_RiderEmail(1) = New TextBox
        Me.pnl2_Riders.Controls.Add(tbox2_RiderEmail(1))
        tbox2_RiderEmail(1).Visible = False

        'Position 1st row labels/textboxes
        lbl2_UnitName.Location = New System.Drawing.Point(5, 5)
        ' Each X below is built from the right edge of the control before it, and AutoSize labels
        ' take their size from Font and Text. So these positions must stay after all the Font,
        ' Text and Width assignments above, or they will use stale sizes.
        tbox2_RiderStartNum(1).Location = New System.Drawing.Point(lbl2_UnitName.Location.X + lbl2_UnitName.Width + 10, 5)
        ' If the start box is at X = S, the name box starts at S + 62 + 10 = S + 72. Both share Y
        ' 5, so the two 20 pt boxes are level.
        tbox2_UnitName.Location = New System.Drawing.Point(tbox2_RiderStartNum(1).Location.X + tbox2_RiderStartNum(1).Width + 10, 5)
        ' The colour and club captions sit at Y 2, and each box goes directly under its caption
        ' with no gap: box Y = caption Y + caption height.
        lbl2_UnitColor.Location = New System.Drawing.Point(tbox2_UnitName.Location.X + tbox2_UnitName.Width + 10, 2)
        ' The colour caption and its box share one X, S + 72 + 400 + 10 = S + 482. The box's Y is
        ' the caption's Y (2) plus the caption's height.
        tbox2_UnitColor.Location = New System.Drawing.Point(tbox2_UnitName.Location.X + tbox2_UnitName.Width + 10, lbl2_UnitColor.Location.Y + lbl2_UnitColor.Height)
        lbl2_UnitClub.Location = New System.Drawing.Point(tbox2_UnitColor.Location.X + tbox2_UnitColor.Width + 10, 2)
        ' The club column starts at S + 482 + 150 + 10 = S + 642. Its 80 px box then ends at S +
        ' 722.
        tbox2_UnitClub.Location = New System.Drawing.Point(tbox2_UnitColor.Location.X + tbox2_UnitColor.Width + 10, lbl2_UnitClub.Location.Y + lbl2_UnitClub.Height)

        'Second Row Labels and Textboxes
        lbl2_RiderLicence.Location = New System.Drawing.Point(tbox2_RiderStartNum(1).Location.X, tbox2_RiderStartNum(1).Location.Y + tbox2_RiderStartNum(1).Height + 10)
        ' The lower line starts at the start box's X, S, and 10 px below that box's bottom.
        ' Because that box is 20 pt, this Y depends on the extra-large font.
        tbox2_RiderLicence(1).Location = New System.Drawing.Point(lbl2_RiderLicence.Location.X, lbl2_RiderLicence.Location.Y + lbl2_RiderLicence.Height)
        ' The age caption copies the licence caption's Y, so both captions on this line are level.
        ' The age box then sits directly under its own caption.
        lbl2_RiderAge.Location = New System.Drawing.Point(tbox2_RiderLicence(1).Location.X + tbox2_RiderLicence(1).Width + 10, lbl2_RiderLicence.Location.Y)
        tbox2_RiderAge(1).Location = New System.Drawing.Point(lbl2_RiderAge.Location.X, lbl2_RiderAge.Location.Y + lbl2_RiderAge.Height)

        'Third Row Labels
        lbl2_UnitPhone.Location = New System.Drawing.Point(tbox2_RiderAge(1).Location.X + tbox2_RiderAge(1).Width + 10, lbl2_RiderAge.Location.Y)
        ' Phone starts at S + 80 + 10 + 100 + 10 = S + 200, after the 80 px licence box and the
        ' 100 px age box.
        tbox2_UnitPhone.Location = New System.Drawing.Point(lbl2_UnitPhone.Location.X, lbl2_UnitPhone.Location.Y + lbl2_UnitPhone.Height)
        lbl2_UnitEmail.Location = New System.Drawing.Point(tbox2_UnitPhone.Location.X + tbox2_UnitPhone.Width + 10, lbl2_UnitPhone.Location.Y)
        ' Email starts at S + 200 + 100 + 10 = S + 310. Its 200 px box ends at S + 510.
        tbox2_UnitEmail.Location = New System.Drawing.Point(lbl2_UnitEmail.Location.X, lbl2_UnitEmail.Location.Y + lbl2_UnitEmail.Height)

        'Fourth Row Labels
        lbl2_RiderHeight.Location = New System.Drawing.Point(tbox2_UnitEmail.Location.X + tbox2_UnitEmail.Width + 10, lbl2_UnitEmail.Location.Y)
        ' Height starts at S + 520 and its 60 px box ends at S + 580. That right edge feeds
        ' tmpWidth2 below.
        tbox2_RiderHeight(1).Location = New System.Drawing.Point(lbl2_RiderHeight.Location.X, lbl2_RiderHeight.Location.Y + lbl2_RiderHeight.Height)
        lbl2_RiderWeight.Location = New System.Drawing.Point(tbox2_RiderHeight(1).Location.X + tbox2_RiderHeight(1).Width + 10, lbl2_RiderHeight.Location.Y)
        ' Weight starts at S + 590 and its box ends at S + 650, still left of the first line's
        ' right edge at S + 722.
        tbox2_RiderWeight(1).Location = New System.Drawing.Point(lbl2_RiderWeight.Location.X, lbl2_RiderWeight.Location.Y + lbl2_RiderWeight.Height)

        'Set panel size
        pnlWidth = 0
        ' Worked example: tmpWidth1 = S + 722 + 5 = S + 727, and tmpWidth2 = S + 580 + 5 = S +
        ' 585.
        tmpWidth1 = tbox2_UnitClub.Location.X + tbox2_UnitClub.Width + 5
        tmpWidth2 = tbox2_RiderHeight(1).Location.X + tbox2_RiderHeight(1).Width + 5

        ' The larger edge wins, here the first line by 142 px. That width also covers the weight
        ' box ending at S + 650. On a tie, the Else branch takes tmpWidth2, which is the same
        ' value.
        If tmpWidth1 > tmpWidth2 Then
            pnlWidth = tmpWidth1
        Else
            pnlWidth = tmpWidth2
        End If

        ' The panel is sized before the title is moved down 10 px just below. That late move
        ' cannot change the size already set.
        pnl2_Unit.Width = pnlWidth
        ' The panel height ends 5 px below the weight box on the lower line.
        pnl2_Unit.Height = tbox2_RiderWeight(1).Location.Y + tbox2_RiderWeight(1).Height + 5

        'Adjust label location
        lbl2_UnitName.Location = New System.Drawing.Point(lbl2_UnitName.Location.X, lbl2_UnitName.Location.Y + 10)

        ' Hidden until some other part of the form decides which sections to show.
        pnl2_Unit.Visible = False

        'Set up Trainer panel
        pnl2_Trainer.BorderStyle = tmpBorderStyle
        ' Each section panel gets its own fill and border from the shared variables, then is added
        ' to pnl_FormDataInfo before its children are placed.
        pnl2_Trainer.BackColor = tmpBackColor
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_Trainer)

        'Create/position labels/textboxes
        lbl2_Trainer.Font = lblBrush
        ' This title's AutoSize width sets where every trainer column begins: the name caption
        ' starts 10 px to its right.
        lbl2_Trainer.Text = "Trainer:"
        lbl2_Trainer.AutoSize = True
        Me.pnl2_Trainer.Controls.Add(lbl2_Trainer)

        lbl2_TrainerName.Font = tbBrush
        lbl2_TrainerName.Text = "Name:"
        lbl2_TrainerName.AutoSize = True
        Me.pnl2_Trainer.Controls.Add(lbl2_TrainerName)

        lbl2_TrainerClub.Font = tbBrush
        lbl2_TrainerClub.Text = "Club:"
        lbl2_TrainerClub.AutoSize = True
        Me.pnl2_Trainer.Controls.Add(lbl2_TrainerClub)

        lbl2_TrainerLicence.Font = tbBrush
        lbl2_TrainerLicence.Text = "Licence:"
        lbl2_TrainerLicence.AutoSize = True
        Me.pnl2_Trainer.Controls.Add(lbl2_TrainerLicence)


        lbl2_TrainerAge.Font = tbBrush
        lbl2_TrainerAge.Text = "Age/Born:"
        lbl2_TrainerAge.AutoSize = True
        Me.pnl2_Trainer.Controls.Add(lbl2_TrainerAge)


        lbl2_TrainerPhone.Font = tbBrush
        lbl2_TrainerPhone.Text = "Phone:"
        lbl2_TrainerPhone.AutoSize = True
        Me.pnl2_Trainer.Controls.Add(lbl2_TrainerPhone)

        lbl2_TrainerEmail.Font = tbBrush
        lbl2_TrainerEmail.Text = "Email:"
        lbl2_TrainerEmail.AutoSize = True
        Me.pnl2_Trainer.Controls.Add(lbl2_TrainerEmail)

        'Textboxes
        'Trainer (single)
        tbox2_TrainerName = New TextBox
        ' The trainer boxes are created with New just above, replacing whatever the fields held.
        ' Only one trainer row exists, so each Name ends in ".1".
        tbox2_TrainerName.Name = "TrainerName" & "." & 1
        tbox2_TrainerName.Font = fontNormalBrush
        tbox2_TrainerName.Width = tboxNameWidth
        AddHandler tbox2_TrainerName.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerName.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerName.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_Trainer.Controls.Add(tbox2_TrainerName)

        tbox2_TrainerClub = New TextBox
        tbox2_TrainerClub.Name = "TrainerClub" & "." & 1
        tbox2_TrainerClub.Font = fontNormalBrush
        tbox2_TrainerClub.Width = labelWidth
        AddHandler tbox2_TrainerClub.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerClub.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerClub.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_Trainer.Controls.Add(tbox2_TrainerClub)

        tbox2_TrainerLicence = New TextBox
        tbox2_TrainerLicence.Name = "TrainerLicence" & "." & 1
        tbox2_TrainerLicence.Font = fontNormalBrush
        tbox2_TrainerLicence.Width = labelWidth
        AddHandler tbox2_TrainerLicence.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerLicence.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerLicence.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_Trainer.Controls.Add(tbox2_TrainerLicence)

        tbox2_TrainerAge = New TextBox
        tbox2_TrainerAge.Name = "TrainerAge" & "." & 1
        tbox2_TrainerAge.Font = fontNormalBrush
        tbox2_TrainerAge.Width = tboxAgeWidth
        AddHandler tbox2_TrainerAge.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerAge.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerAge.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_Trainer.Controls.Add(tbox2_TrainerAge)

        tbox2_TrainerPhone = New TextBox
        tbox2_TrainerPhone.Name = "TrainerPhone" & "." & 1
        tbox2_TrainerPhone.Font = fontNormalBrush
        tbox2_TrainerPhone.Width = tboxPhoneWidth
        AddHandler tbox2_TrainerPhone.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerPhone.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerPhone.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_Trainer.Controls.Add(tbox2_TrainerPhone)

        tbox2_TrainerEmail = New TextBox
        tbox2_TrainerEmail.Name = "TrainerEmail" & "." & 1
        tbox2_TrainerEmail.Font = fontNormalBrush
        tbox2_TrainerEmail.Width = tboxEmailWidth
        AddHandler tbox2_TrainerEmail.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerEmail.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerEmail.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_Trainer.Controls.Add(tbox2_TrainerEmail)

        'Position labels/textboxes
        lbl2_Trainer.Location = New System.Drawing.Point(5, 5)

        ' The sub-captions start 10 px right of the section title at Y 2. Each box sits directly
        ' under its caption, so the panel is one line of caption/box pairs.
        lbl2_TrainerName.Location = New System.Drawing.Point(lbl2_Trainer.Location.X + lbl2_Trainer.Width + 10, 2)
        tbox2_TrainerName.Location = New System.Drawing.Point(lbl2_TrainerName.Location.X, lbl2_TrainerName.Location.Y + lbl2_TrainerName.Height)

        ' If the name caption is at X = N, club starts at N + 160, licence at N + 250, age at N +
        ' 340, phone at N + 450 and email at N + 560.
        lbl2_TrainerClub.Location = New System.Drawing.Point(tbox2_TrainerName.Location.X + tbox2_TrainerName.Width + 10, 2)
        tbox2_TrainerClub.Location = New System.Drawing.Point(lbl2_TrainerClub.Location.X, lbl2_TrainerClub.Location.Y + lbl2_TrainerClub.Height)

        lbl2_TrainerLicence.Location = New System.Drawing.Point(tbox2_TrainerClub.Location.X + tbox2_TrainerClub.Width + 10, 2)
        tbox2_TrainerLicence.Location = New System.Drawing.Point(lbl2_TrainerLicence.Location.X, lbl2_TrainerLicence.Location.Y + lbl2_TrainerLicence.Height)

        lbl2_TrainerAge.Location = New System.Drawing.Point(tbox2_TrainerLicence.Location.X + tbox2_TrainerLicence.Width + 10, 2)
        tbox2_TrainerAge.Location = New System.Drawing.Point(lbl2_TrainerAge.Location.X, lbl2_TrainerAge.Location.Y + lbl2_TrainerAge.Height)

        lbl2_TrainerPhone.Location = New System.Drawing.Point(tbox2_TrainerAge.Location.X + tbox2_TrainerAge.Width + 10, 2)
        tbox2_TrainerPhone.Location = New System.Drawing.Point(lbl2_TrainerPhone.Location.X, lbl2_TrainerPhone.Location.Y + lbl2_TrainerPhone.Height)

        lbl2_TrainerEmail.Location = New System.Drawing.Point(tbox2_TrainerPhone.Location.X + tbox2_TrainerPhone.Width + 10, 2)
        tbox2_TrainerEmail.Location = New System.Drawing.Point(lbl2_TrainerEmail.Location.X, lbl2_TrainerEmail.Location.Y + lbl2_TrainerEmail.Height)

        'Set panel size
        pnl2_Trainer.Width = tbox2_TrainerEmail.Location.X + tbox2_TrainerEmail.Width + 5
        ' All trainer boxes share one Y, so the email box bottom plus 5 is the panel height. The
        ' width is N + 560 + 200 + 5 = N + 765. Next, the title is moved so that its bottom lines
        ' up with the name box's bottom: Y = box Y + box height − title height. For example, a 20
        ' px caption at Y 2 puts the box at 22; a 23 px box ends at 45, so a 26 px title lands at
        ' Y 19. This runs after sizing, so the panel keeps its size.
        pnl2_Trainer.Height = tbox2_TrainerEmail.Location.Y + tbox2_TrainerEmail.Height + 5

        'Adjust label location
        lbl2_Trainer.Location = New System.Drawing.Point(lbl2_Trainer.Location.X, tbox2_TrainerName.Location.Y + tbox2_TrainerName.Height - lbl2_Trainer.Height)

        ' The trainer panel is left hidden like every other section. Its size and child positions
        ' are final at this point.
        pnl2_Trainer.Visible = False

        'Set up Ponies panel 
        pnl2_Ponies.BorderStyle = tmpBorderStyle
        pnl2_Ponies.BackColor = tmpBackColor
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_Ponies)

        'Create/position labels/textboxes
        lbl2_Ponies.Font = lblBrush
        ' "Pony:" is a one-line title, so it gets the same bottom alignment to the first name box
        ' as the trainer title.
        lbl2_Ponies.Text = "Pony:"
        lbl2_Ponies.AutoSize = True
        Me.pnl2_Ponies.Controls.Add(lbl2_Ponies)

        lbl2_PonyName.Font = tbBrush
        lbl2_PonyName.Text = "Name:"
        lbl2_PonyName.AutoSize = True
        Me.pnl2_Ponies.Controls.Add(lbl2_PonyName)

        lbl2_PonyLicence.Font = tbBrush
        lbl2_PonyLicence.Text = "Licence:"
        lbl2_PonyLicence.AutoSize = True
        Me.pnl2_Ponies.Controls.Add(lbl2_PonyLicence)

        lbl2_PonyAge.Font = tbBrush
        lbl2_PonyAge.Text = "Age/Born:"
        lbl2_PonyAge.AutoSize = True
        Me.pnl2_Ponies.Controls.Add(lbl2_PonyAge)


        lbl2_PonyHeight.Font = tbBrush
        lbl2_PonyHeight.Text = "Height:"
        lbl2_PonyHeight.AutoSize = True
        Me.pnl2_Ponies.Controls.Add(lbl2_PonyHeight)

        lbl2_PonySex.Font = tbBrush
        lbl2_PonySex.Text = "Gender:"
        lbl2_PonySex.AutoSize = True
        Me.pnl2_Ponies.Controls.Add(lbl2_PonySex)

        lbl2_PonyOwner.Font = tbBrush
        lbl2_PonyOwner.Text = "Owner:"
        lbl2_PonyOwner.AutoSize = True
        Me.pnl2_Ponies.Controls.Add(lbl2_PonyOwner)

        'Textboxes
        'Ponies - Uses all rider entries as a max. 
        For i = 1 To Comp.NumRidersInUnit

            ' One pony row is built per rider, as slots 1 to Comp.NumRidersInUnit. Each array
            ' needs at least that upper bound. Row 1 is positioned below without any check, so the
            ' layout needs NumRidersInUnit to be at least 1.
            tbox2_PonyName(i) = New TextBox
            ' Each row's Name carries its own i, such as "PonyName.3" for the third row, which is
            ' how the shared handlers can tell rows apart.
            tbox2_PonyName(i).Name = "PonyName" & "." & i
            tbox2_PonyName(i).Font = fontNormalBrush
            tbox2_PonyName(i).Width = tboxNameWidth
            AddHandler tbox2_PonyName(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyName(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyName(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_Ponies.Controls.Add(tbox2_PonyName(i))

            tbox2_PonyLicence(i) = New TextBox
            tbox2_PonyLicence(i).Name = "PonyLicence" & "." & i
            tbox2_PonyLicence(i).Font = fontNormalBrush
            tbox2_PonyLicence(i).Width = labelWidth
            AddHandler tbox2_PonyLicence(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyLicence(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyLicence(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_Ponies.Controls.Add(tbox2_PonyLicence(i))

            tbox2_PonyAge(i) = New TextBox
            tbox2_PonyAge(i).Name = "PonyAge" & "." & i
            tbox2_PonyAge(i).Font = fontNormalBrush
            tbox2_PonyAge(i).Width = tboxAgeWidth
            AddHandler tbox2_PonyAge(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyAge(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyAge(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_Ponies.Controls.Add(tbox2_PonyAge(i))

            tbox2_PonyHeight(i) = New TextBox
            tbox2_PonyHeight(i).Name = "PonyHeight" & "." & i
            tbox2_PonyHeight(i).Font = fontNormalBrush
            tbox2_PonyHeight(i).Width = tboxHeightWidth
            AddHandler tbox2_PonyHeight(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyHeight(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyHeight(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_Ponies.Controls.Add(tbox2_PonyHeight(i))

            ' The gender box reuses the 60 px height width, so the height and gender columns are
            ' equally narrow.
            tbox2_PonySex(i) = New TextBox
            tbox2_PonySex(i).Name = "PonySex" & "." & i
            tbox2_PonySex(i).Font = fontNormalBrush
            tbox2_PonySex(i).Width = tboxHeightWidth
            AddHandler tbox2_PonySex(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonySex(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonySex(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_Ponies.Controls.Add(tbox2_PonySex(i))

            ' The owner box, at 150 px, is the rightmost pony column, and its row 1 edge sets the
            ' panel width.
            tbox2_PonyOwner(i) = New TextBox
            tbox2_PonyOwner(i).Name = "PonyOwner" & "." & i
            tbox2_PonyOwner(i).Font = fontNormalBrush
            tbox2_PonyOwner(i).Width = tboxNameWidth
            AddHandler tbox2_PonyOwner(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyOwner(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyOwner(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_Ponies.Controls.Add(tbox2_PonyOwner(i))

        Next i 'For i = 1 to Comp.NumRidersInUnit 

        'Position labels/textboxes
        'First row - Labels and textboxes to be 
        lbl2_Ponies.Location = New System.Drawing.Point(5, 5)

        ' If the name caption is at X = N, the columns start at licence N + 160, age N + 250,
        ' height N + 360, gender N + 430 and owner N + 500. The owner box ends at N + 650, so the
        ' panel is N + 655 wide.
        lbl2_PonyName.Location = New System.Drawing.Point(lbl2_Ponies.Location.X + lbl2_Ponies.Width + 10, 2)
        tbox2_PonyName(1).Location = New System.Drawing.Point(lbl2_PonyName.Location.X, lbl2_PonyName.Location.Y + lbl2_PonyName.Height)

        lbl2_PonyLicence.Location = New System.Drawing.Point(tbox2_PonyName(1).Location.X + tbox2_PonyName(1).Width + 10, 2)
        tbox2_PonyLicence(1).Location = New System.Drawing.Point(lbl2_PonyLicence.Location.X, lbl2_PonyLicence.Location.Y + lbl2_PonyLicence.Height)

        lbl2_PonyAge.Location = New System.Drawing.Point(tbox2_PonyLicence(1).Location.X + tbox2_PonyLicence(1).Width + 10, 2)
        tbox2_PonyAge(1).Location = New System.Drawing.Point(lbl2_PonyAge.Location.X, lbl2_PonyAge.Location.Y + lbl2_PonyAge.Height)

        lbl2_PonyHeight.Location = New System.Drawing.Point(tbox2_PonyAge(1).Location.X + tbox2_PonyAge(1).Width + 10, 2)
        tbox2_PonyHeight(1).Location = New System.Drawing.Point(lbl2_PonyHeight.Location.X, lbl2_PonyHeight.Location.Y + lbl2_PonyHeight.Height)

        lbl2_PonySex.Location = New System.Drawing.Point(tbox2_PonyHeight(1).Location.X + tbox2_PonyHeight(1).Width + 10, 2)
        tbox2_PonySex(1).Location = New System.Drawing.Point(lbl2_PonySex.Location.X, lbl2_PonySex.Location.Y + lbl2_PonySex.Height)

        lbl2_PonyOwner.Location = New System.Drawing.Point(tbox2_PonySex(1).Location.X + tbox2_PonySex(1).Width + 10, 2)
        tbox2_PonyOwner(1).Location = New System.Drawing.Point(lbl2_PonyOwner.Location.X, lbl2_PonyOwner.Location.Y + lbl2_PonyOwner.Height)

        ' Rows 2 and up stay in their column's X and stack 5 px under the box above. With a single
        ' rider this loop does not run, and row 1 alone sets the panel height.
        For i = 2 To Comp.NumRidersInUnit

            ' Each column is its own chain, but all boxes share one font and so one height, which
            ' keeps the rows level. For example, with three riders, 23 px boxes and row 1 at Y 22,
            ' the rows sit at 22, 50 and 78.
            tbox2_PonyName(i).Location = New System.Drawing.Point(lbl2_PonyName.Location.X, tbox2_PonyName(i - 1).Location.Y + tbox2_PonyName(i - 1).Height + 5)
            tbox2_PonyLicence(i).Location = New System.Drawing.Point(lbl2_PonyLicence.Location.X, tbox2_PonyLicence(i - 1).Location.Y + tbox2_PonyLicence(i - 1).Height + 5)
            tbox2_PonyAge(i).Location = New System.Drawing.Point(lbl2_PonyAge.Location.X, tbox2_PonyAge(i - 1).Location.Y + tbox2_PonyAge(i - 1).Height + 5)
            tbox2_PonyHeight(i).Location = New System.Drawing.Point(lbl2_PonyHeight.Location.X, tbox2_PonyHeight(i - 1).Location.Y + tbox2_PonyHeight(i - 1).Height + 5)
            tbox2_PonySex(i).Location = New System.Drawing.Point(lbl2_PonySex.Location.X, tbox2_PonySex(i - 1).Location.Y + tbox2_PonySex(i - 1).Height + 5)
            tbox2_PonyOwner(i).Location = New System.Drawing.Point(lbl2_PonyOwner.Location.X, tbox2_PonyOwner(i - 1).Location.Y + tbox2_PonyOwner(i - 1).Height + 5)
        Next i

        'Set panel size
        pnl2_Ponies.Width = tbox2_PonyOwner(1).Location.X + tbox2_PonyOwner(1).Width + 5
        ' The height follows the last pony row, so it grows with NumRidersInUnit. The width comes
        ' from row 1 only, since every row shares the same X positions.
        pnl2_Ponies.Height = tbox2_PonyOwner(Comp.NumRidersInUnit).Location.Y + tbox2_PonyOwner(Comp.NumRidersInUnit).Height + 5

        'Adjust label location
        lbl2_Ponies.Location = New System.Drawing.Point(lbl2_Ponies.Location.X, tbox2_PonyName(1).Location.Y + tbox2_PonyName(1).Height - lbl2_Ponies.Height)

        ' The pony panel is hidden at a height that already fits all NumRidersInUnit rows.
        pnl2_Ponies.Visible = False

        'Set up Parents/Guardian panel 
        pnl2_Parents.BorderStyle = tmpBorderStyle
        pnl2_Parents.BackColor = tmpBackColor
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_Parents)

        'Create/position labels/textboxes
        lbl2_Parents.Font = lblBrush
        ' "Parent/Guardian:" is the longest one-line title, so this panel's columns start furthest
        ' right among the one-line sections.
        lbl2_Parents.Text = "Parent/Guardian:"
        lbl2_Parents.AutoSize = True
        Me.pnl2_Parents.Controls.Add(lbl2_Parents)

        lbl2_ParentName.Font = tbBrush
        lbl2_ParentName.Text = "Name:"
        lbl2_ParentName.AutoSize = True
        Me.pnl2_Parents.Controls.Add(lbl2_ParentName)

        lbl2_ParentPhone.Font = tbBrush
        lbl2_ParentPhone.Text = "Phone:"
        lbl2_ParentPhone.AutoSize = True
        Me.pnl2_Parents.Controls.Add(lbl2_ParentPhone)

        lbl2_ParentEmail.Font = tbBrush
        lbl2_ParentEmail.Text = "Email:"
        lbl2_ParentEmail.AutoSize = True
        Me.pnl2_Parents.Controls.Add(lbl2_ParentEmail)

        'Textboxes
        'Parent or Guardian - same as number of ponies
        For i = 1 To Comp.NumRidersInUnit

            tbox2_ParentName(i) = New TextBox
            ' The shared handlers see these boxes under the "Guardian" prefix, such as
            ' "GuardianName.2", not under the field names used in this code.
            tbox2_ParentName(i).Name = "GuardianName" & "." & i
            tbox2_ParentName(i).Font = fontNormalBrush
            tbox2_ParentName(i).Width = tboxNameWidth
            AddHandler tbox2_ParentName(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ParentName(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ParentName(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_Parents.Controls.Add(tbox2_ParentName(i))

            tbox2_ParentPhone(i) = New TextBox
            tbox2_ParentPhone(i).Name = "GuardianPhone" & "." & i
            tbox2_ParentPhone(i).Font = fontNormalBrush
            tbox2_ParentPhone(i).Width = tboxPhoneWidth
            AddHandler tbox2_ParentPhone(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ParentPhone(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ParentPhone(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_Parents.Controls.Add(tbox2_ParentPhone(i))

            tbox2_ParentEmail(i) = New TextBox
            tbox2_ParentEmail(i).Name = "GuardianEmail" & "." & i
            tbox2_ParentEmail(i).Font = fontNormalBrush
            tbox2_ParentEmail(i).Width = tboxEmailWidth
            AddHandler tbox2_ParentEmail(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ParentEmail(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ParentEmail(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_Parents.Controls.Add(tbox2_ParentEmail(i))

        Next i 'For i = 1 to Comp.NumRidersInUnit 

        'Position labels/textboxes
        'First set 
        lbl2_Parents.Location = New System.Drawing.Point(5, 5)

        ' If the name caption is at X = N, phone starts at N + 160 and email at N + 270. The email
        ' box ends at N + 470, so the panel is N + 475 wide.
        lbl2_ParentName.Location = New System.Drawing.Point(lbl2_Parents.Location.X + lbl2_Parents.Width + 10, 2)
        tbox2_ParentName(1).Location = New System.Drawing.Point(lbl2_ParentName.Location.X, lbl2_ParentName.Location.Y + lbl2_ParentName.Height)

        lbl2_ParentPhone.Location = New System.Drawing.Point(tbox2_ParentName(1).Location.X + tbox2_ParentName(1).Width + 10, 2)
        tbox2_ParentPhone(1).Location = New System.Drawing.Point(lbl2_ParentPhone.Location.X, lbl2_ParentPhone.Location.Y + lbl2_ParentPhone.Height)

        lbl2_ParentEmail.Location = New System.Drawing.Point(tbox2_ParentPhone(1).Location.X + tbox2_ParentPhone(1).Width + 10, 2)
        tbox2_ParentEmail(1).Location = New System.Drawing.Point(lbl2_ParentEmail.Location.X, lbl2_ParentEmail.Location.Y + lbl2_ParentEmail.Height)

        For i = 2 To Comp.NumRidersInUnit

            ' As with the ponies, each parent row sits 5 px below the row above, in its column's
            ' X. The loop does nothing for a single rider.
            tbox2_ParentName(i).Location = New System.Drawing.Point(lbl2_ParentName.Location.X, tbox2_ParentName(i - 1).Location.Y + tbox2_ParentName(i - 1).Height + 5)
            tbox2_ParentPhone(i).Location = New System.Drawing.Point(lbl2_ParentPhone.Location.X, tbox2_ParentPhone(i - 1).Location.Y + tbox2_ParentPhone(i - 1).Height + 5)
            tbox2_ParentEmail(i).Location = New System.Drawing.Point(lbl2_ParentEmail.Location.X, tbox2_ParentEmail(i - 1).Location.Y + tbox2_ParentEmail(i - 1).Height + 5)

        Next i

        'Set panel size
        pnl2_Parents.Width = tbox2_ParentEmail(1).Location.X + tbox2_ParentEmail(1).Width + 5
        ' The height follows the last parent row, so it grows with NumRidersInUnit. The width
        ' comes from row 1 because every row shares its X positions.
        pnl2_Parents.Height = tbox2_ParentEmail(Comp.NumRidersInUnit).Location.Y + tbox2_ParentEmail(Comp.NumRidersInUnit).Height + 5

        'Adjust label location
        lbl2_Parents.Location = New System.Drawing.Point(lbl2_Parents.Location.X, tbox2_ParentName(1).Location.Y + tbox2_ParentName(1).Height - lbl2_Parents.Height)

        ' The parent panel is hidden with the same rule as the others. It has one row per rider,
        ' the same count as the pony panel.
        pnl2_Parents.Visible = False

        'Set up Groom panel 
        pnl2_Grooms.BorderStyle = tmpBorderStyle
        pnl2_Grooms.BackColor = tmpBackColor
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_Grooms)

        'Create/position labels/textboxes
        lbl2_Grooms.Font = lblBrush
        ' The groom title gets the same bottom alignment as the other one-line titles once the
        ' panel is sized.
        lbl2_Grooms.Text = "Groom:"
        lbl2_Grooms.AutoSize = True
        Me.pnl2_Grooms.Controls.Add(lbl2_Grooms)

        lbl2_GroomName.Font = tbBrush
        lbl2_GroomName.Text = "Name:"
        lbl2_GroomName.AutoSize = True
        Me.pnl2_Grooms.Controls.Add(lbl2_GroomName)

        lbl2_GroomPhone.Font = tbBrush
        lbl2_GroomPhone.Text = "Phone:"
        lbl2_GroomPhone.AutoSize = True
        Me.pnl2_Grooms.Controls.Add(lbl2_GroomPhone)

        lbl2_GroomEmail.Font = tbBrush
        lbl2_GroomEmail.Text = "Email:"
        lbl2_GroomEmail.AutoSize = True
        Me.pnl2_Grooms.Controls.Add(lbl2_GroomEmail)

        'Textboxes
        'Groom
        For i = 1 To Comp.NumRidersInUnit

            tbox2_GroomName(i) = New TextBox
            ' Groom rows follow the pony and parent pattern, one per rider, named "GroomName.i",
            ' "GroomPhone.i" and "GroomEmail.i".
            tbox2_GroomName(i).Name = "GroomName" & "." & i
            tbox2_GroomName(i).Font = fontNormalBrush
            ' VB's / is floating-point division, and the result is converted back to the Integer
            ' Width. The groom boxes are half the usual widths: 150 / 2 = 75, 100 / 2 = 50 and 200
            ' / 2 = 100. All three divide exactly, so no rounding happens. An odd base width would
            ' be rounded to even on conversion.
            tbox2_GroomName(i).Width = tboxNameWidth / 2
            AddHandler tbox2_GroomName(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_GroomName(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_GroomName(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_Grooms.Controls.Add(tbox2_GroomName(i))

            tbox2_GroomPhone(i) = New TextBox
            tbox2_GroomPhone(i).Name = "GroomPhone" & "." & i
            tbox2_GroomPhone(i).Font = fontNormalBrush
            tbox2_GroomPhone(i).Width = tboxPhoneWidth / 2
            AddHandler tbox2_GroomPhone(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_GroomPhone(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_GroomPhone(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_Grooms.Controls.Add(tbox2_GroomPhone(i))

            tbox2_GroomEmail(i) = New TextBox
            tbox2_GroomEmail(i).Name = "GroomEmail" & "." & i
            tbox2_GroomEmail(i).Font = fontNormalBrush
            tbox2_GroomEmail(i).Width = tboxEmailWidth / 2
            AddHandler tbox2_GroomEmail(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_GroomEmail(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_GroomEmail(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_Grooms.Controls.Add(tbox2_GroomEmail(i))

        Next i 'For i = 1 to Comp.NumRidersInUnit 

        'Position labels/textboxes
        'First set 
        lbl2_Grooms.Location = New System.Drawing.Point(5, 5)

        ' With half widths and the name caption at X = N, phone starts at N + 75 + 10 = N + 85 and
        ' email at N + 145. The email box ends at N + 245, so the panel is N + 250 wide.
        lbl2_GroomName.Location = New System.Drawing.Point(lbl2_Grooms.Location.X + lbl2_Grooms.Width + 10, 2)
        tbox2_GroomName(1).Location = New System.Drawing.Point(lbl2_GroomName.Location.X, lbl2_GroomName.Location.Y + lbl2_GroomName.Height)

        lbl2_GroomPhone.Location = New System.Drawing.Point(tbox2_GroomName(1).Location.X + tbox2_GroomName(1).Width + 10, 2)
        tbox2_GroomPhone(1).Location = New System.Drawing.Point(lbl2_GroomPhone.Location.X, lbl2_GroomPhone.Location.Y + lbl2_GroomPhone.Height)

        lbl2_GroomEmail.Location = New System.Drawing.Point(tbox2_GroomPhone(1).Location.X + tbox2_GroomPhone(1).Width + 10, 2)
        tbox2_GroomEmail(1).Location = New System.Drawing.Point(lbl2_GroomEmail.Location.X, lbl2_GroomEmail.Location.Y + lbl2_GroomEmail.Height)

        ' The groom rows stack 5 px apart in the three halved columns, with the same single-rider
        ' case as the other per-rider loops.
        For i = 2 To Comp.NumRidersInUnit

            tbox2_GroomName(i).Location = New System.Drawing.Point(lbl2_GroomName.Location.X, tbox2_GroomName(i - 1).Location.Y + tbox2_GroomName(i - 1).Height + 5)
            tbox2_GroomPhone(i).Location = New System.Drawing.Point(lbl2_GroomPhone.Location.X, tbox2_GroomPhone(i - 1).Location.Y + tbox2_GroomPhone(i - 1).Height + 5)
            tbox2_GroomEmail(i).Location = New System.Drawing.Point(lbl2_GroomEmail.Location.X, tbox2_GroomEmail(i - 1).Location.Y + tbox2_GroomEmail(i - 1).Height + 5)

        Next i

        'Set panel size
        pnl2_Grooms.Width = tbox2_GroomEmail(1).Location.X + tbox2_GroomEmail(1).Width + 5
        ' The height follows the last groom row, and the width the first, as the columns share X
        ' positions.
        pnl2_Grooms.Height = tbox2_GroomEmail(Comp.NumRidersInUnit).Location.Y + tbox2_GroomEmail(Comp.NumRidersInUnit).Height + 5

        'Adjust label location
        lbl2_Grooms.Location = New System.Drawing.Point(lbl2_Grooms.Location.X, tbox2_GroomName(1).Location.Y + tbox2_GroomName(1).Height - lbl2_Grooms.Height)

        ' The groom panel is left hidden at a size that fits every groom row.
        pnl2_Grooms.Visible = False

        'Set up Arena Party Labels
        pnl2_ArenaParty.BorderStyle = tmpBorderStyle
        pnl2_ArenaParty.BackColor = tmpBackColor
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_ArenaParty)

        'Create/position labels/textboxes
        lbl2_ArenaParty.Font = lblBrush
        ' vbCrLf splits the label over two lines, so it is taller and wider than a single-line
        ' label would be. The name column starts 10 px after its width.
        lbl2_ArenaParty.Text = "Arena" & vbCrLf & "Party:"
        ' AutoSize measures both lines of the title, so its width is set by the wider line. The
        ' name column starts 10 px after that width.
        lbl2_ArenaParty.AutoSize = True
        Me.pnl2_ArenaParty.Controls.Add(lbl2_ArenaParty)

        lbl2_ArenaPartyName.Font = tbBrush
        lbl2_ArenaPartyName.Text = "Name:"
        lbl2_ArenaPartyName.AutoSize = True
        Me.pnl2_ArenaParty.Controls.Add(lbl2_ArenaPartyName)

        lbl2_ArenaPartyClub.Font = tbBrush
        lbl2_ArenaPartyClub.Text = "Club:"
        lbl2_ArenaPartyClub.AutoSize = True
        Me.pnl2_ArenaParty.Controls.Add(lbl2_ArenaPartyClub)

        ' Arena party is always two rows, whatever the number of riders in the unit.
        For i = 1 To 2

            ' The arena party always has exactly two rows, so slots 1 and 2 must exist in both
            ' arrays whatever the rider count.
            tbox2_ArenaPartyName(i) = New TextBox
            tbox2_ArenaPartyName(i).Name = "ArenaPartyName" & "." & i
            tbox2_ArenaPartyName(i).Font = fontNormalBrush
            tbox2_ArenaPartyName(i).Width = tboxNameWidth
            AddHandler tbox2_ArenaPartyName(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ArenaPartyName(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ArenaPartyName(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_ArenaParty.Controls.Add(tbox2_ArenaPartyName(i))

            tbox2_ArenaPartyClub(i) = New TextBox
            tbox2_ArenaPartyClub(i).Name = "ArenaPartyClub" & "." & i
            tbox2_ArenaPartyClub(i).Font = fontNormalBrush
            tbox2_ArenaPartyClub(i).Width = labelWidth
            AddHandler tbox2_ArenaPartyClub(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ArenaPartyClub(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ArenaPartyClub(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_ArenaParty.Controls.Add(tbox2_ArenaPartyClub(i))

        Next

        'Position labels/textboxes
        lbl2_ArenaParty.Location = New System.Drawing.Point(5, 5)

        ' The name caption starts 10 px after the two-line title, at Y 2 like every caption here.
        lbl2_ArenaPartyName.Location = New System.Drawing.Point(lbl2_ArenaParty.Location.X + lbl2_ArenaParty.Width + 10, 2)
        tbox2_ArenaPartyName(1).Location = New System.Drawing.Point(lbl2_ArenaPartyName.Location.X, lbl2_ArenaPartyName.Location.Y + lbl2_ArenaPartyName.Height)

        ' Only row 1 sets the club column's X, so both club boxes line up under the one label.
        tbox2_ArenaPartyName(2).Location = New System.Drawing.Point(lbl2_ArenaPartyName.Location.X, tbox2_ArenaPartyName(1).Location.Y + tbox2_ArenaPartyName(1).Height + 5)
        ' If the name caption is at X = N, the club caption starts at N + 160. Its 80 px box ends
        ' at N + 240, so the panel is N + 245 wide.
        lbl2_ArenaPartyClub.Location = New System.Drawing.Point(tbox2_ArenaPartyName(1).Location.X + tbox2_ArenaPartyName(1).Width + 10, 2)
        tbox2_ArenaPartyClub(1).Location = New System.Drawing.Point(lbl2_ArenaPartyClub.Location.X, lbl2_ArenaPartyClub.Location.Y + lbl2_ArenaPartyClub.Height)
        tbox2_ArenaPartyClub(2).Location = New System.Drawing.Point(lbl2_ArenaPartyClub.Location.X, tbox2_ArenaPartyClub(1).Location.Y + tbox2_ArenaPartyClub(1).Height + 5)

        'Set panel size
        pnl2_ArenaParty.Width = tbox2_ArenaPartyClub(1).Location.X + tbox2_ArenaPartyClub(1).Width + 5
        ' The height uses the second club box because row 2 is the lowest. Both rows use the same
        ' font, so the name and club boxes end at the same Y.
        pnl2_ArenaParty.Height = tbox2_ArenaPartyClub(2).Location.Y + tbox2_ArenaPartyClub(2).Height + 5

        'Adjust label location
        lbl2_ArenaParty.Location = New System.Drawing.Point(lbl2_ArenaParty.Location.X, 15)
        ' Just above, the two-line title gets a fixed Y of 15 rather than being bottom-aligned to
        ' the first box like the one-line titles. The panel was already sized, so this move does
        ' not change it.
        pnl2_ArenaParty.Visible = False

        '******* 
        'Set up Assistant Referee Labels
        pnl2_AssRef.BorderStyle = tmpBorderStyle
        pnl2_AssRef.BackColor = tmpBackColor

        ' The assistant referee panel goes into pnl_FormDataInfo before its children are
        ' positioned, like every section here.
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_AssRef)

        'Create/position labels/textboxes
        lbl2_AssRef.Font = lblBrush
        ' This is a two-line title like the arena party one. Its AutoSize width is set by the
        ' longer second line, and it is placed at a fixed Y of 15 after sizing.
        lbl2_AssRef.Text = "Assistant" & vbCrLf & "Referees:"
        lbl2_AssRef.AutoSize = True
        Me.pnl2_AssRef.Controls.Add(lbl2_AssRef)

        lbl2_AssRefName.Font = tbBrush
        lbl2_AssRefName.Text = "Name:"
        lbl2_AssRefName.AutoSize = True
        Me.pnl2_AssRef.Controls.Add(lbl2_AssRefName)

        lbl2_AssRefClub.Font = tbBrush
        lbl2_AssRefClub.Text = "Club:"
        lbl2_AssRefClub.AutoSize = True
        Me.pnl2_AssRef.Controls.Add(lbl2_AssRefClub)

        lbl2_AssRefLevel.Font = tbBrush
        lbl2_AssRefLevel.Text = "Grade:"
        lbl2_AssRefLevel.AutoSize = True
        Me.pnl2_AssRef.Controls.Add(lbl2_AssRefLevel)

        lbl2_AssRefAge.Font = tbBrush
        lbl2_AssRefAge.Text = "Age/Born:"
        lbl2_AssRefAge.AutoSize = True
        Me.pnl2_AssRef.Controls.Add(lbl2_AssRefAge)

        'Textboxes - separate labels because of wide name field. 2 rows wide and 2 over under with individual width. 
        For i = 1 To 2

            ' Exactly two assistant referee rows are built, each with a name, club, grade and age
            ' box, named with the row number.
            tbox2_AssRefName(i) = New TextBox
            tbox2_AssRefName(i).Name = "AssRefName" & "." & i
            tbox2_AssRefName(i).Font = fontNormalBrush
            tbox2_AssRefName(i).Width = tboxNameWidth
            AddHandler tbox2_AssRefName(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefName(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefName(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_AssRef.Controls.Add(tbox2_AssRefName(i))

            tbox2_AssRefClub(i) = New TextBox
            tbox2_AssRefClub(i).Name = "AssRefClub" & "." & i
            tbox2_AssRefClub(i).Font = fontNormalBrush
            tbox2_AssRefClub(i).Width = labelWidth
            AddHandler tbox2_AssRefClub(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefClub(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefClub(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_AssRef.Controls.Add(tbox2_AssRefClub(i))

            tbox2_AssRefLevel(i) = New TextBox
            ' The grade box uses the "AssRefLevel" prefix, which is what the shared handlers see
            ' for the "Grade:" column.
            tbox2_AssRefLevel(i).Name = "AssRefLevel" & "." & i
            tbox2_AssRefLevel(i).Font = fontNormalBrush
            ' The grade box is the only one sized by tboxLicenceWidth.
            tbox2_AssRefLevel(i).Width = tboxLicenceWidth
            AddHandler tbox2_AssRefLevel(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefLevel(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefLevel(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_AssRef.Controls.Add(tbox2_AssRefLevel(i))

            tbox2_AssRefAge(i) = New TextBox
            tbox2_AssRefAge(i).Name = "AssRefAge" & "." & i
            tbox2_AssRefAge(i).Font = fontNormalBrush
            tbox2_AssRefAge(i).Width = tboxAgeWidth
            AddHandler tbox2_AssRefAge(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefAge(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefAge(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_AssRef.Controls.Add(tbox2_AssRefAge(i))

        Next

        'Position labels/textboxes
        lbl2_AssRef.Location = New System.Drawing.Point(5, 5)

        ' The name column starts 10 px after the two-line title. Row 2 sits 5 px under row 1 in
        ' the same X.
        lbl2_AssRefName.Location = New System.Drawing.Point(lbl2_AssRef.Location.X + lbl2_AssRef.Width + 10, 2)
        tbox2_AssRefName(1).Location = New System.Drawing.Point(lbl2_AssRefName.Location.X, lbl2_AssRefName.Location.Y + lbl2_AssRefName.Height)
        tbox2_AssRefName(2).Location = New System.Drawing.Point(lbl2_AssRefName.Location.X, tbox2_AssRefName(1).Location.Y + tbox2_AssRefName(1).Height + 5)
        ' The club, grade and age columns each take their X from the row 1 box to their left, and
        ' row 2 stacks 5 px below row 1 in the same column.
        lbl2_AssRefClub.Location = New System.Drawing.Point(tbox2_AssRefName(1).Location.X + tbox2_AssRefName(1).Width + 10, 2)
        tbox2_AssRefClub(1).Location = New System.Drawing.Point(lbl2_AssRefClub.Location.X, lbl2_AssRefClub.Location.Y + lbl2_AssRefClub.Height)
        tbox2_AssRefClub(2).Location = New System.Drawing.Point(lbl2_AssRefClub.Location.X, tbox2_AssRefClub(1).Location.Y + tbox2_AssRefClub(1).Height + 5)

        ' If the name caption is at X = N, grade starts at N + 250 and age at N + 340. The age box
        ' ends at N + 440, so the panel is N + 445 wide.
        lbl2_AssRefLevel.Location = New System.Drawing.Point(tbox2_AssRefClub(1).Location.X + tbox2_AssRefClub(1).Width + 10, 2)
        tbox2_AssRefLevel(1).Location = New System.Drawing.Point(lbl2_AssRefLevel.Location.X, lbl2_AssRefLevel.Location.Y + lbl2_AssRefLevel.Height)
        tbox2_AssRefLevel(2).Location = New System.Drawing.Point(lbl2_AssRefLevel.Location.X, tbox2_AssRefLevel(1).Location.Y + tbox2_AssRefLevel(1).Height + 5)
        lbl2_AssRefAge.Location = New System.Drawing.Point(tbox2_AssRefLevel(1).Location.X + tbox2_AssRefLevel(1).Width + 10, 2)
        tbox2_AssRefAge(1).Location = New System.Drawing.Point(lbl2_AssRefAge.Location.X, lbl2_AssRefAge.Location.Y + lbl2_AssRefAge.Height)
        tbox2_AssRefAge(2).Location = New System.Drawing.Point(lbl2_AssRefAge.Location.X, tbox2_AssRefAge(1).Location.Y + tbox2_AssRefAge(1).Height + 5)

        'Set panel size
        pnl2_AssRef.Width = tbox2_AssRefAge(1).Location.X + tbox2_AssRefAge(1).Width + 5
        pnl2_AssRef.Height = tbox2_AssRefAge(2).Location.Y + tbox2_AssRefLevel(2).Height + 5

        'Adjust label location
        lbl2_AssRef.Location = New System.Drawing.Point(lbl2_AssRef.Location.X, 15)
        ' The title is moved to its fixed Y just above, after sizing, so the panel keeps the size
        ' it was given.
        pnl2_AssRef.Visible = False

        'Set up Additional Info Labels
        pnl2_AddInfo.BorderStyle = tmpBorderStyle
        pnl2_AddInfo.BackColor = tmpBackColor

        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_AddInfo)

        'Create/position labels/textboxes
        lbl2_AddInfo.Font = lblBrush
        ' A third two-line title. Unlike the arena party and referee titles, it is never moved
        ' after sizing, so it keeps Y 5.
        lbl2_AddInfo.Text = "Additional" & vbCrLf & "Info:"
        lbl2_AddInfo.AutoSize = True
        Me.pnl2_AddInfo.Controls.Add(lbl2_AddInfo)

        ' The additional-info box is the only user of ppnlWidth (500) and pnlHeight (50).
        ' Multiline lets it keep the 50 px height instead of the font-derived single-line height.
        tbox2_AddInfo.Name = "AddInfo" & "." & 1
        ' "AddInfo.1" is the only Name with no matching array, since there is a single
        ' additional-info box.
        tbox2_AddInfo.Font = fontNormalBrush
        tbox2_AddInfo.Width = ppnlWidth
        tbox2_AddInfo.Height = pnlHeight
        tbox2_AddInfo.Multiline = True
        AddHandler tbox2_AddInfo.MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_AddInfo.KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_AddInfo.Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
        Me.pnl2_AddInfo.Controls.Add(tbox2_AddInfo)

        'Position labels/textboxes
        lbl2_AddInfo.Location = New System.Drawing.Point(5, 5)
        ' The box shares the title's top at Y 5 and starts 10 px after the title's AutoSize width.
        tbox2_AddInfo.Location = New System.Drawing.Point(lbl2_AddInfo.Location.X + lbl2_AddInfo.Width + 10, 5)

        'Set panel size
        pnl2_AddInfo.Width = tbox2_AddInfo.Location.X + tbox2_AddInfo.Width + 5
        ' With the box at Y 5 and 50 px tall, the panel is 5 + 50 + 5 = 60 px high. Its width is
        ' the title width plus 10 + 500 + 10 px.
        pnl2_AddInfo.Height = tbox2_AddInfo.Location.Y + tbox2_AddInfo.Height + 5
        pnl2_AddInfo.Visible = False

        'Set up National Flags panel 
        pnl2_NationalFlag.BorderStyle = tmpBorderStyle
        pnl2_NationalFlag.BackColor = tmpBackColor
        ' The flag panel holds picture boxes as well as text boxes, and it is the only section
        ' with no title label.
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_NationalFlag)

        'Set up pictureboxes
        For i = 1 To 2

            ' Two picture and box pairs are built. The loop needs slots 1 and 2 in both the
            ' pbox2_NationalFlag and tbox2_NationalFlag arrays.
            pbox2_NationalFlag(i) = New PictureBox
            ' StretchImage scales any flag image to exactly 143 × 84, whatever its own aspect
            ' ratio.
            pbox2_NationalFlag(i).Size = New System.Drawing.Size(143, 84)
            ' The flag picture's FixedSingle border is the only visible border in this method,
            ' since every panel uses BorderStyle.None.
            pbox2_NationalFlag(i).BorderStyle = BorderStyle.FixedSingle
            pbox2_NationalFlag(i).SizeMode = PictureBoxSizeMode.StretchImage
            Me.pnl2_NationalFlag.Controls.Add(pbox2_NationalFlag(i))

            tbox2_NationalFlag(i) = New TextBox
            ' The shared handlers see these boxes as "Nationality.1" and "Nationality.2".
            tbox2_NationalFlag(i).Name = "Nationality" & "." & i
            tbox2_NationalFlag(i).Font = fontNormalBrush
            tbox2_NationalFlag(i).Width = tboxCountApptWidth
            AddHandler tbox2_NationalFlag(i).MouseDown, AddressOf Me.CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_NationalFlag(i).KeyPress, AddressOf Me.CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_NationalFlag(i).Leave, AddressOf Me.CommonHandler_tbox_SubData_Leave
            Me.pnl2_NationalFlag.Controls.Add(tbox2_NationalFlag(i))

        Next 'For i = 1 to 2     

        ' lbl2_NationalFlag is only hidden here and is never added to a panel in this method.
        lbl2_NationalFlag.Visible = False

        'Position labels/textboxes
        pbox2_NationalFlag(1).Location = New System.Drawing.Point(5, 5)
        ' The box sits 5 px below the picture: 5 + 84 + 5 = 94.
        tbox2_NationalFlag(1).Location = New System.Drawing.Point(pbox2_NationalFlag(1).Location.X, pbox2_NationalFlag(1).Location.Y + pbox2_NationalFlag(1).Height + 5)
        ' This overrides the 150 px width set in the loop so the name box matches the flag image.
        ' The panel width is then 5 + 143 + 5 = 153.
        tbox2_NationalFlag(1).Width = pbox2_NationalFlag(1).Width
        ' The second flag picture and its box are created, named "Nationality.2" and wired, but
        ' left hidden. Only the first pair shows in this layout.
        pbox2_NationalFlag(2).Visible = False
        ' Both hidden controls still belong to pnl2_NationalFlag. Making them visible would need
        ' Locations, since nothing here positions them.
        tbox2_NationalFlag(2).Visible = False

        'Set panel size
        pnl2_NationalFlag.Width = tbox2_NationalFlag(1).Location.X + tbox2_NationalFlag(1).Width + 5
        ' The panel height is 94 + the box's font-derived height + 5.
        pnl2_NationalFlag.Height = tbox2_NationalFlag(1).Location.Y + tbox2_NationalFlag(1).Height + 5
        ' Like every other section, the flag panel ends hidden; nothing in this method makes any
        ' panel visible.
        pnl2_NationalFlag.Visible = False

    End Sub

#End Region

End Class
