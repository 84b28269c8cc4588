' Builds, at run time, the hidden toolbar panels inside pnl_FormDataInfo where the details of a
' pair or team entry are typed: the unit itself, its trainer, riders, ponies, parents or
' guardians, grooms, arena party, assistant referees, a free-text note and national flags.
' CreateControlsPairTeam works through the panels in a fixed order. For each one it styles the
' panel, sets up captions and text boxes, wires every editable box to shared MouseDown, KeyPress
' and Leave handlers, and then places the controls by chaining each position off the location and
' size of the control before it. The per-person sections repeat one row per rider,
' M3b.Comp.NumRidersInUnit times, in 1-based control arrays, while the arena party, assistant
' referees and flags use two fixed slots. Each panel is sized to fit its content and left
' invisible, so other code decides which panels to show and where.
Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

#Region "Main Creation Code"

    ''' <summary>
    ''' Every panel is laid out with absolute pixel positions in one pass, so a control can only be
    ''' placed after the controls it is measured from. Running it a second time attaches each
    ''' handler again to the reused, non-array boxes and leaves the earlier array boxes in the
    ''' panels beside the new ones. It must therefore run once, before any of these panels is shown
    ''' or read.
    ''' </summary>
    Private Sub CreateControlsPairTeam()

        'Used to set the toolbar look
        Dim BorderStyle As System.Windows.Forms.BorderStyle = 0
        ' A BorderStyle value of 0 is BorderStyle.None, so every toolbar panel is borderless. The
        ' shared beige background is the only thing that sets the panels apart from the form
        ' behind them.
        Dim MyBackColour As System.Drawing.Color = Color.Beige

        'Properties for fonts used
        Dim FontType As String = "Microsoft Sans Serif"
        ' Font1b (16 pt bold italic) is used for the big caption at the left of each toolbar.
        ' Font2a (20 pt bold italic) is used only by the unit name box. Font2c (10 pt bold italic)
        ' heads each column, and FontDots (10 pt regular) is the entry font for every other data
        ' box. The same Font objects are shared by many controls, so none of them is disposed
        ' here.
        Dim Font1a As New Font(FontType, 16, FontStyle.Bold Or FontStyle.Italic)
        Dim Font1b As New Font(FontType, 16, FontStyle.Bold Or FontStyle.Italic)
        Dim Font2a As New Font(FontType, 20, FontStyle.Bold Or FontStyle.Italic)
        Dim Font2c As New Font(FontType, 10, FontStyle.Bold Or FontStyle.Italic)
        Dim FontDots As New Font(FontType, 10, FontStyle.Regular)

        'Properties used for TextBox sizing and location
        Dim TbxWidthName As Integer = 400
        ' The widths are in pixels. ClubUnit sizes the riding colour box, Num the age boxes, Color
        ' the start-number boxes, Title the names and pony owners, Licence the pony names, Age the
        ' nationality boxes, Club the clubs, Level the licences and grades, Height/Weight the body
        ' measures and pony height/sex, and Note the free-text box. Every column's X is chained
        ' from the column before it, so changing one width moves every column to its right and
        ' widens that panel.
        Dim TbxWidthClubUnit As Integer = 150
        Dim TbxWidthNum As Integer = 100
        Dim TbxWidthColor As Integer = 28
        Dim TbxWidthTitle As Integer = 150
        Dim TbxWidthLicence As Integer = 150
        Dim TbxWidthAge As Integer = 150
        Dim TbxWidthClub As Integer = 80
        Dim TbxWidthLevel As Integer = 80
        Dim TbxWidthPhone As Integer = 100
        Dim TbxWidthEmail As Integer = 200
        Dim TbxWidthHeight As Integer = 60
        Dim TbxWidthWeight As Integer = 60
        Dim TbxWidthNote As Integer = 500
        Dim TbxHeightNote As Integer = 50


        'Create the new Unit toolbar---------------------------------------------------------------------------


        'Add the main UNIT toolbar
        pnl2_Unit.BorderStyle = BorderStyle
        ' Unlike the trainer boxes and the array boxes, the unit panel, its labels and its text
        ' boxes are not created with New here. They must already hold instances before this method
        ' runs, or the first property set throws.
        pnl2_Unit.BackColor = MyBackColour
        Me.pnl_FormDataInfo.Controls.Add(pnl2_Unit)

        'Add the pairs name
        lbl2_UnitName.Font = Font1b
        ' The caption text comes from M3b.Comp.DisplayTypeSingel(False) with a colon added, so its
        ' width is not fixed. The label's Font, Text and AutoSize must be set before it is
        ' positioned, because the name box's X is taken from the label's measured Width.
        lbl2_UnitName.Text = M3b.Comp.DisplayTypeSingel(False) & ":"
        lbl2_UnitName.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitName)

        lbl2_UnitClub.Font = Font2c
        lbl2_UnitClub.Text = "Club:"
        lbl2_UnitClub.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitClub)

        lbl2_UnitColor.Font = Font2c
        lbl2_UnitColor.Text = "Riding Colour:"
        lbl2_UnitColor.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitColor)

        lbl2_UnitPhone.Font = Font2c
        lbl2_UnitPhone.Text = "Phone:"
        lbl2_UnitPhone.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitPhone)

        lbl2_UnitEmail.Font = Font2c
        lbl2_UnitEmail.Text = "Email:"
        lbl2_UnitEmail.AutoSize = True
        pnl2_Unit.Controls.Add(lbl2_UnitEmail)

        'The Unit Name
        tbox2_UnitName.Name = "UnitName" & ".1"
        ' Every editable box is named in the form key.slot. Single boxes such as this one use slot
        ' 1, and repeated boxes use the loop index, for example RiderClub.3 for the third rider.
        ' New boxes should follow the same form, because the Name is the only identifying value
        ' set here on boxes that share one set of handlers and arrive as the sender.
        tbox2_UnitName.Font = Font2a
        tbox2_UnitName.Width = TbxWidthName
        ' Only the unit name box uses the Handler_tbox_Unit MouseDown and KeyPress pair, and it
        ' gets no Leave handler. Every other data box in this method is wired to the three
        ' CommonHandler_tbox_SubData handlers instead.
        AddHandler tbox2_UnitName.MouseDown, AddressOf Handler_tbox_Unit_MouseDown
        AddHandler tbox2_UnitName.KeyPress, AddressOf Handler_tbox_Unit_KeyPress
        pnl2_Unit.Controls.Add(tbox2_UnitName)

        'Add the color
        tbox2_UnitColor.Name = "UnitColor" & ".1"
        tbox2_UnitColor.Font = FontDots
        tbox2_UnitColor.Width = TbxWidthClubUnit
        AddHandler tbox2_UnitColor.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitColor.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitColor.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_UnitColor)

        'The Unit's Club
        tbox2_UnitClub.Name = "UnitClub" & ".1"
        tbox2_UnitClub.Font = FontDots
        tbox2_UnitClub.Width = TbxWidthClub
        AddHandler tbox2_UnitClub.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitClub.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitClub.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_UnitClub)

        'Add the phone number
        tbox2_UnitPhone.Name = "UnitPhone" & ".1"
        tbox2_UnitPhone.Font = FontDots
        tbox2_UnitPhone.Width = TbxWidthPhone
        AddHandler tbox2_UnitPhone.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitPhone.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitPhone.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_UnitPhone)

        'Add the email address
        tbox2_UnitEmail.Name = "UnitEmail" & ".1"
        tbox2_UnitEmail.Font = FontDots
        tbox2_UnitEmail.Width = TbxWidthEmail
        AddHandler tbox2_UnitEmail.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_UnitEmail.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_UnitEmail.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Unit.Controls.Add(tbox2_UnitEmail)

        'POSITION THE CONTROLS ON THE TOOLBAR
        'Unit name box
        lbl2_UnitName.Location = New Point(5, 5)
        ' For this first placement the name label sits at (5,5) and the name box 10 px to its
        ' right, also at y 5. The Y values are temporary: both controls are moved to the bottom of
        ' the panel once the panel height is known, but their X values feed the columns that
        ' follow.
        tbox2_UnitName.Location = New Point(lbl2_UnitName.Location.X + lbl2_UnitName.Width + 10, 5)

        'Color
        lbl2_UnitColor.Location = New Point(tbox2_UnitName.Location.X + tbox2_UnitName.Width + 10, 2)
        ' Each remaining column puts its caption at y 2 and its box directly under the caption (Y
        ' = 2 + label height), with the column starting 10 px after the right edge of the previous
        ' box. For example, if the name box is at X 75 with width 400, then colour starts at 485,
        ' club at 485+150+10=645, phone at 645+80+10=735 and email at 735+100+10=845.
        tbox2_UnitColor.Location = New Point(tbox2_UnitName.Location.X + tbox2_UnitName.Width + 10, lbl2_UnitColor.Location.Y + lbl2_UnitColor.Height)

        'Club
        lbl2_UnitClub.Location = New Point(tbox2_UnitColor.Location.X + tbox2_UnitColor.Width + 10, 2)
        tbox2_UnitClub.Location = New Point(tbox2_UnitColor.Location.X + tbox2_UnitColor.Width + 10, lbl2_UnitClub.Location.Y + lbl2_UnitClub.Height)

        'Phone
        lbl2_UnitPhone.Location = New Point(tbox2_UnitClub.Location.X + tbox2_UnitClub.Width + 10, 2)
        tbox2_UnitPhone.Location = New Point(tbox2_UnitClub.Location.X + tbox2_UnitClub.Width + 10, lbl2_UnitPhone.Location.Y + lbl2_UnitPhone.Height)

        'Email
        lbl2_UnitEmail.Location = New Point(tbox2_UnitPhone.Location.X + tbox2_UnitPhone.Width + 10, 2)
        tbox2_UnitEmail.Location = New Point(tbox2_UnitPhone.Location.X + tbox2_UnitPhone.Width + 10, lbl2_UnitEmail.Location.Y + lbl2_UnitEmail.Height)

        'Set the toolbar Height
        pnl2_Unit.Width = tbox2_UnitEmail.Location.X + tbox2_UnitEmail.Width + 5
        ' All the small columns share the same top, so the email box, which is the right-most and
        ' one of the bottom-most boxes, sets both sizes with 5 px of padding. In the example above
        ' the panel width is 845+200+5=1050.
        pnl2_Unit.Height = tbox2_UnitEmail.Location.Y + tbox2_UnitEmail.Height + 5

        ' Once the height is known, the name label and name box are anchored 5 px above the bottom
        ' edge, so the large name entry lines up with the bottom of the small column boxes. If the
        ' panel is 43 high and the name box is 32 high, the box moves to y 43-32-5=6. The X of the
        ' name box is recomputed with the same formula, so it does not change.
        lbl2_UnitName.Location = New Point(lbl2_UnitName.Location.X, pnl2_Unit.Height - lbl2_UnitName.Height - 5)
        tbox2_UnitName.Location = New Point(lbl2_UnitName.Location.X + lbl2_UnitName.Width + 10, pnl2_Unit.Height - tbox2_UnitName.Height - 5)

        ' The panel is created hidden. Nothing in this method makes it visible again.
        pnl2_Unit.Visible = False

        'END Unit panel ---------------------------------------------------------------------------


        'Create the new TRAINER toolbar---------------------------------------------------------------------------


        'Add the main TRAINER toolbar
        pnl2_Trainer.BorderStyle = BorderStyle
        ' The trainer toolbar follows the same pattern as the unit one. It has a large caption on
        ' the left and then six label-over-box columns: name, club, licence, age, phone and email.
        pnl2_Trainer.BackColor = MyBackColour
        Me.pnl_FormDataInfo.Controls.Add(pnl2_Trainer)

        'Add the trainer label
        lbl2_Trainer.Font = Font1b
        lbl2_Trainer.Text = "Trainer:"
        lbl2_Trainer.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_Trainer)

        lbl2_TrainerName.Font = Font2c
        lbl2_TrainerName.Text = "Name:"
        lbl2_TrainerName.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerName)

        lbl2_TrainerClub.Font = Font2c
        lbl2_TrainerClub.Text = "Club:"
        lbl2_TrainerClub.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerClub)

        lbl2_TrainerLicence.Font = Font2c
        lbl2_TrainerLicence.Text = "Licence:"
        lbl2_TrainerLicence.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerLicence)

        lbl2_TrainerAge.Font = Font2c
        lbl2_TrainerAge.Text = "Age/Born:"
        lbl2_TrainerAge.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerAge)

        lbl2_TrainerPhone.Font = Font2c
        lbl2_TrainerPhone.Text = "Phone:"
        lbl2_TrainerPhone.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerPhone)

        lbl2_TrainerEmail.Font = Font2c
        lbl2_TrainerEmail.Text = "Email:"
        lbl2_TrainerEmail.AutoSize = True
        pnl2_Trainer.Controls.Add(lbl2_TrainerEmail)

        'Set the trainer name textbox sizing and location on the toolbar - NUMBER 1
        tbox2_TrainerName = New TextBox
        ' Unlike the unit boxes, each trainer box is replaced by a fresh TextBox here. Other code
        ' that reads these fields afterwards gets the instances created in this call, not any
        ' earlier ones.
        tbox2_TrainerName.Name = "TrainerName" & ".1"
        tbox2_TrainerName.Font = FontDots
        tbox2_TrainerName.Width = TbxWidthTitle
        AddHandler tbox2_TrainerName.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerName.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerName.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerName)

        'Add the clubs name
        tbox2_TrainerClub = New TextBox
        tbox2_TrainerClub.Name = "TrainerClub" & ".1"
        tbox2_TrainerClub.Font = FontDots
        tbox2_TrainerClub.Width = TbxWidthClub
        AddHandler tbox2_TrainerClub.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerClub.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerClub.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerClub)

        'set the licence
        tbox2_TrainerLicence = New TextBox
        tbox2_TrainerLicence.Name = "TrainerLicence" & ".1"
        tbox2_TrainerLicence.Font = FontDots
        ' The licence box borrows the grade/level width (80) rather than TbxWidthLicence. Changing
        ' TbxWidthLevel therefore also resizes the rider licence, pony licence and assistant
        ' referee grade boxes.
        tbox2_TrainerLicence.Width = TbxWidthLevel
        AddHandler tbox2_TrainerLicence.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerLicence.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerLicence.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerLicence)

        'Set the trainer age textbox sizing and location on the toolbar - NUMBER 1
        tbox2_TrainerAge = New TextBox
        tbox2_TrainerAge.Name = "TrainerAge" & ".1"
        tbox2_TrainerAge.Font = FontDots
        tbox2_TrainerAge.Width = TbxWidthNum
        AddHandler tbox2_TrainerAge.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerAge.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerAge.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerAge)

        'Add the phone number
        tbox2_TrainerPhone = New TextBox
        tbox2_TrainerPhone.Name = "TrainerPhone" & ".1"
        tbox2_TrainerPhone.Font = FontDots
        tbox2_TrainerPhone.Width = TbxWidthPhone
        AddHandler tbox2_TrainerPhone.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerPhone.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerPhone.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerPhone)

        'Add the email address
        tbox2_TrainerEmail = New TextBox
        tbox2_TrainerEmail.Name = "TrainerEmail" & ".1"
        tbox2_TrainerEmail.Font = FontDots
        tbox2_TrainerEmail.Width = TbxWidthEmail
        AddHandler tbox2_TrainerEmail.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_TrainerEmail.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_TrainerEmail.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_Trainer.Controls.Add(tbox2_TrainerEmail)

        'POSITION THE CONTROLS ON THE TOOLBAR
        'Trainer name box
        lbl2_Trainer.Location = New Point(5, 5)
        ' The columns start 10 px after the "Trainer:" caption. If that caption is 80 wide, name
        ' starts at 5+80+10=95, club at 95+150+10=255, licence at 255+80+10=345, age at
        ' 345+80+10=435, phone at 435+100+10=545 and email at 545+100+10=655. Each box takes the X
        ' of its own label, so a caption wider than its box still starts at the same X and is not
        ' clipped by the layout.
        lbl2_TrainerName.Location = New Point(lbl2_Trainer.Location.X + lbl2_Trainer.Width + 10, 2)
        tbox2_TrainerName.Location = New Point(lbl2_TrainerName.Location.X, lbl2_TrainerName.Location.Y + lbl2_TrainerName.Height)

        'Club
        lbl2_TrainerClub.Location = New Point(tbox2_TrainerName.Location.X + tbox2_TrainerName.Width + 10, 2)
        tbox2_TrainerClub.Location = New Point(lbl2_TrainerClub.Location.X, lbl2_TrainerClub.Location.Y + lbl2_TrainerClub.Height)

        'Licence
        lbl2_TrainerLicence.Location = New Point(tbox2_TrainerClub.Location.X + tbox2_TrainerClub.Width + 10, 2)
        tbox2_TrainerLicence.Location = New Point(lbl2_TrainerLicence.Location.X, lbl2_TrainerLicence.Location.Y + lbl2_TrainerLicence.Height)

        'Age
        lbl2_TrainerAge.Location = New Point(tbox2_TrainerLicence.Location.X + tbox2_TrainerLicence.Width + 10, 2)
        tbox2_TrainerAge.Location = New Point(lbl2_TrainerAge.Location.X, lbl2_TrainerAge.Location.Y + lbl2_TrainerAge.Height)

        'Phone
        lbl2_TrainerPhone.Location = New Point(tbox2_TrainerAge.Location.X + tbox2_TrainerAge.Width + 10, 2)
        tbox2_TrainerPhone.Location = New Point(lbl2_TrainerPhone.Location.X, lbl2_TrainerPhone.Location.Y + lbl2_TrainerPhone.Height)

        'Email
        lbl2_TrainerEmail.Location = New Point(tbox2_TrainerPhone.Location.X + tbox2_TrainerPhone.Width + 10, 2)
        tbox2_TrainerEmail.Location = New Point(lbl2_TrainerEmail.Location.X, lbl2_TrainerEmail.Location.Y + lbl2_TrainerEmail.Height)

        'Set the toolbar Height
        pnl2_Trainer.Width = tbox2_TrainerEmail.Location.X + tbox2_TrainerEmail.Width + 5
        ' The panel ends 5 px past the right and bottom edges of the email box, which is
        ' 655+200+5=860 wide in the example. After that, the caption is moved so that its bottom
        ' edge matches the bottom of the name box, because a 16 pt caption at y 5 would otherwise
        ' sit higher than the entry row.
        pnl2_Trainer.Height = tbox2_TrainerEmail.Location.Y + tbox2_TrainerEmail.Height + 5

        'Align the trainer Label
        lbl2_Trainer.Location = New Point(lbl2_Trainer.Location.X, tbox2_TrainerName.Location.Y + tbox2_TrainerName.Height - lbl2_Trainer.Height)

        pnl2_Trainer.Visible = False

        'END Trainer panel ---------------------------------------------------------------------------


        'Create the new RIDER toolbar---------------------------------------------------------------------------

        'Add the main RIDERS toolbar
        pnl2_Riders.BorderStyle = BorderStyle
        ' The riders toolbar repeats one row of boxes per rider in the unit. Its height therefore
        ' grows with M3b.Comp.NumRidersInUnit, while its width stays the same as for a single row.
        pnl2_Riders.BackColor = MyBackColour
        Me.pnl_FormDataInfo.Controls.Add(pnl2_Riders)

        'Add the riders label
        lbl2_Riders.Font = Font1b
        lbl2_Riders.Text = "Riders:"
        lbl2_Riders.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_Riders)

        'Add the Rider starting position label
        lbl2_RiderStartNum.Font = Font2c
        lbl2_RiderStartNum.Text = "#:"
        lbl2_RiderStartNum.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderStartNum)
        ' The "#:" caption is added but hidden. Its Height is still used when placing the first
        ' start-number box, so that the start-number column lines up vertically with the first row
        ' of the other columns, which sit under visible captions.
        lbl2_RiderStartNum.Visible = False

        lbl2_RiderName.Font = Font2c
        lbl2_RiderName.Text = "Name:"
        lbl2_RiderName.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderName)

        lbl2_RiderClub.Font = Font2c
        lbl2_RiderClub.Text = "Club:"
        lbl2_RiderClub.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderClub)

        lbl2_RiderLicence.Font = Font2c
        lbl2_RiderLicence.Text = "Licence:"
        lbl2_RiderLicence.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderLicence)

        lbl2_RiderAge.Font = Font2c
        lbl2_RiderAge.Text = "Age/Born:"
        lbl2_RiderAge.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderAge)

        lbl2_RiderPhone.Font = Font2c
        lbl2_RiderPhone.Text = "Phone:"
        lbl2_RiderPhone.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderPhone)

        lbl2_RiderEmail.Font = Font2c
        lbl2_RiderEmail.Text = "Email:"
        lbl2_RiderEmail.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderEmail)

        lbl2_RiderHeight.Font = Font2c
        lbl2_RiderHeight.Text = "Height:"
        lbl2_RiderHeight.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderHeight)

        lbl2_RiderWeight.Font = Font2c
        lbl2_RiderWeight.Text = "Weight:"
        lbl2_RiderWeight.AutoSize = True
        pnl2_Riders.Controls.Add(lbl2_RiderWeight)


        'Loop thru each Pair/Team rider
        For i = 1 To M3b.Comp.NumRidersInUnit

            'Set the Rider Start position number textbox sizing and location on the toolbar - NUMBER 1
            tbox2_RiderStartNum(i) = New TextBox
            ' The rider arrays are used from index 1 to NumRidersInUnit, and slot 0 is never
            ' touched, so each array needs an upper bound of at least NumRidersInUnit. The
            ' start-number box is display-only: it is read-only, skipped by Tab, centred, has no
            ' Name and has no handlers.
            tbox2_RiderStartNum(i).Font = FontDots
            tbox2_RiderStartNum(i).Width = TbxWidthColor
            tbox2_RiderStartNum(i).ReadOnly = True
            tbox2_RiderStartNum(i).TabStop = False
            tbox2_RiderStartNum(i).TextAlign = HorizontalAlignment.Center
            pnl2_Riders.Controls.Add(tbox2_RiderStartNum(i))

            'Set the rider name textbox sizing and location on the toolbar - NUMBER 1
            tbox2_RiderName(i) = New TextBox
            ' The loop index is appended to the key, so rider 2's name box is "RiderName.2". The
            ' number after the dot matches the array slot that holds the box.
            tbox2_RiderName(i).Name = "RiderName" & "." & i
            tbox2_RiderName(i).Font = FontDots
            tbox2_RiderName(i).Width = TbxWidthTitle
            AddHandler tbox2_RiderName(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderName(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderName(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderName(i))

            'Add the clubs name
            tbox2_RiderClub(i) = New TextBox
            tbox2_RiderClub(i).Name = "RiderClub" & "." & i
            tbox2_RiderClub(i).Font = FontDots
            tbox2_RiderClub(i).Width = TbxWidthClub
            AddHandler tbox2_RiderClub(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderClub(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderClub(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderClub(i))

            'Link up the licence
            tbox2_RiderLicence(i) = New TextBox
            tbox2_RiderLicence(i).Name = "RiderLicence" & "." & i
            tbox2_RiderLicence(i).Font = FontDots
            tbox2_RiderLicence(i).Width = TbxWidthLevel
            AddHandler tbox2_RiderLicence(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderLicence(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderLicence(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderLicence(i))

            'Set the age and location on the toolbar - NUMBER 1
            tbox2_RiderAge(i) = New TextBox
            tbox2_RiderAge(i).Name = "RiderAge" & "." & i
            tbox2_RiderAge(i).Font = FontDots
            tbox2_RiderAge(i).Width = TbxWidthNum
            AddHandler tbox2_RiderAge(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderAge(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderAge(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderAge(i))

            'Add the phone number
            tbox2_RiderPhone(i) = New TextBox
            tbox2_RiderPhone(i).Name = "RiderPhone" & "." & i
            tbox2_RiderPhone(i).Font = FontDots
            tbox2_RiderPhone(i).Width = TbxWidthPhone
            AddHandler tbox2_RiderPhone(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderPhone(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderPhone(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderPhone(i))

            'Add the email address
            tbox2_RiderEmail(i) = New TextBox
            tbox2_RiderEmail(i).Name = "RiderEmail" & "." & i
            tbox2_RiderEmail(i).Font = FontDots
            tbox2_RiderEmail(i).Width = TbxWidthEmail
            AddHandler tbox2_RiderEmail(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderEmail(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderEmail(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderEmail(i))

            'Set the rider height textbox sizing and location on the toolbar - NUMBER 1
            tbox2_RiderHeight(i) = New TextBox
            tbox2_RiderHeight(i).Name = "RiderHeight" & "." & i
            tbox2_RiderHeight(i).Font = FontDots
            tbox2_RiderHeight(i).Width = TbxWidthHeight
            AddHandler tbox2_RiderHeight(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderHeight(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderHeight(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderHeight(i))

            'Set the rider weight textbox sizing and location on the toolbar - NUMBER 1
            tbox2_RiderWeight(i) = New TextBox
            tbox2_RiderWeight(i).Name = "RiderWeight" & "." & i
            tbox2_RiderWeight(i).Font = FontDots
            tbox2_RiderWeight(i).Width = TbxWidthWeight
            AddHandler tbox2_RiderWeight(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_RiderWeight(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_RiderWeight(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Riders.Controls.Add(tbox2_RiderWeight(i))

        Next

        'POSITION THE CONTROLS ON THE TOOLBAR

        'Position the TOOLBAR RIDER LABEL
        lbl2_Riders.Location = New Point(5, 5)

        'Position the 1ST RIDER CONTROLS on the toolbar
        tbox2_RiderStartNum(1).Location = New Point(lbl2_Riders.Location.X + lbl2_Riders.Width + 10, 2 + lbl2_RiderStartNum.Height)

        'Position the REST OF THE RIDER CONTROLS on the toolbar
        'Start Number
        For i = 2 To M3b.Comp.NumRidersInUnit
            ' Each later start-number box sits 5 px below the one above it, at the same X. With a
            ' first box at y 18 and boxes 20 high, riders 2 and 3 land at 18+20+5=43 and
            ' 43+20+5=68. When the unit has one rider these loops do not run.
            tbox2_RiderStartNum(i).Location = New Point(tbox2_RiderStartNum(i - 1).Location.X, tbox2_RiderStartNum(i - 1).Location.Y + tbox2_RiderStartNum(i - 1).Height + 5)
        Next

        'Name
        lbl2_RiderName.Location = New Point(tbox2_RiderStartNum(1).Location.X + tbox2_RiderStartNum(1).Width + 10, 2)
        ' The name caption is placed after the first start-number box. Every row in a column
        ' shares that column's X, so only row 1 is needed to find where the next column starts.
        tbox2_RiderName(1).Location = New Point(lbl2_RiderName.Location.X, lbl2_RiderName.Location.Y + lbl2_RiderName.Height)
        For i = 2 To M3b.Comp.NumRidersInUnit
            ' Later rows use the same 5 px gap as the start numbers. Because every column starts
            ' at the same Y below captions of the same font, rows across columns line up as long
            ' as the boxes are equally tall.
            tbox2_RiderName(i).Location = New Point(lbl2_RiderName.Location.X, tbox2_RiderName(i - 1).Location.Y + tbox2_RiderName(i - 1).Height + 5)
        Next

        'Club
        lbl2_RiderClub.Location = New Point(tbox2_RiderName(1).Location.X + tbox2_RiderName(1).Width + 10, 2)
        tbox2_RiderClub(1).Location = New Point(lbl2_RiderClub.Location.X, lbl2_RiderClub.Location.Y + lbl2_RiderClub.Height)
        For i = 2 To M3b.Comp.NumRidersInUnit
            tbox2_RiderClub(i).Location = New Point(lbl2_RiderClub.Location.X, tbox2_RiderClub(i - 1).Location.Y + tbox2_RiderClub(i - 1).Height + 5)
        Next

        'Licence
        lbl2_RiderLicence.Location = New Point(tbox2_RiderClub(1).Location.X + tbox2_RiderClub(1).Width + 10, 2)
        tbox2_RiderLicence(1).Location = New Point(lbl2_RiderLicence.Location.X, lbl2_RiderLicence.Location.Y + lbl2_RiderLicence.Height)
        For i = 2 To M3b.Comp.NumRidersInUnit
            tbox2_RiderLicence(i).Location = New Point(lbl2_RiderLicence.Location.X, tbox2_RiderLicence(i - 1).Location.Y + tbox2_RiderLicence(i - 1).Height + 5)
        Next

        'Age
        lbl2_RiderAge.Location = New Point(tbox2_RiderLicence(1).Location.X + tbox2_RiderLicence(1).Width + 10, 2)
        tbox2_RiderAge(1).Location = New Point(lbl2_RiderAge.Location.X, lbl2_RiderAge.Location.Y + lbl2_RiderAge.Height)
        For i = 2 To M3b.Comp.NumRidersInUnit
            tbox2_RiderAge(i).Location = New Point(lbl2_RiderAge.Location.X, tbox2_RiderAge(i - 1).Location.Y + tbox2_RiderAge(i - 1).Height + 5)
        Next

        'Phone
        lbl2_RiderPhone.Location = New Point(tbox2_RiderAge(1).Location.X + tbox2_RiderAge(1).Width + 10, 2)
        tbox2_RiderPhone(1).Location = New Point(lbl2_RiderPhone.Location.X, lbl2_RiderPhone.Location.Y + lbl2_RiderPhone.Height)
        For i = 2 To M3b.Comp.NumRidersInUnit
            tbox2_RiderPhone(i).Location = New Point(lbl2_RiderPhone.Location.X, tbox2_RiderPhone(i - 1).Location.Y + tbox2_RiderPhone(i - 1).Height + 5)
        Next

        'Email
        lbl2_RiderEmail.Location = New Point(tbox2_RiderPhone(1).Location.X + tbox2_RiderPhone(1).Width + 10, 2)
        tbox2_RiderEmail(1).Location = New Point(lbl2_RiderEmail.Location.X, lbl2_RiderEmail.Location.Y + lbl2_RiderEmail.Height)
        For i = 2 To M3b.Comp.NumRidersInUnit
            tbox2_RiderEmail(i).Location = New Point(lbl2_RiderEmail.Location.X, tbox2_RiderEmail(i - 1).Location.Y + tbox2_RiderEmail(i - 1).Height + 5)
        Next

        'Height
        lbl2_RiderHeight.Location = New Point(tbox2_RiderEmail(1).Location.X + tbox2_RiderEmail(1).Width + 10, 2)
        ' The height and weight boxes are 60 wide. These two are the last columns, so the weight
        ' column decides the panel width.
        tbox2_RiderHeight(1).Location = New Point(lbl2_RiderHeight.Location.X, lbl2_RiderHeight.Location.Y + lbl2_RiderHeight.Height)
        For i = 2 To M3b.Comp.NumRidersInUnit
            tbox2_RiderHeight(i).Location = New Point(lbl2_RiderHeight.Location.X, tbox2_RiderHeight(i - 1).Location.Y + tbox2_RiderHeight(i - 1).Height + 5)
        Next

        'Weight
        lbl2_RiderWeight.Location = New Point(tbox2_RiderHeight(1).Location.X + tbox2_RiderHeight(1).Width + 10, 2)
        tbox2_RiderWeight(1).Location = New Point(lbl2_RiderWeight.Location.X, lbl2_RiderWeight.Location.Y + lbl2_RiderWeight.Height)
        For i = 2 To M3b.Comp.NumRidersInUnit
            tbox2_RiderWeight(i).Location = New Point(lbl2_RiderWeight.Location.X, tbox2_RiderWeight(i - 1).Location.Y + tbox2_RiderWeight(i - 1).Height + 5)
        Next

        'Set the toolbar Height
        pnl2_Riders.Width = tbox2_RiderWeight(1).Location.X + tbox2_RiderWeight(1).Width + 5
        ' The width comes from row 1 of the last column and the height from the weight box of the
        ' last rider. With three riders at y 18, 43 and 68 and boxes 20 high, the height is
        ' 68+20+5=93. Both expressions read slot 1 and slot NumRidersInUnit, so at least one rider
        ' is required.
        pnl2_Riders.Height = tbox2_RiderWeight(M3b.Comp.NumRidersInUnit).Location.Y + tbox2_RiderWeight(M3b.Comp.NumRidersInUnit).Height + 5

        'Align the riders Label
        lbl2_Riders.Location = New Point(lbl2_Riders.Location.X, tbox2_RiderName(1).Location.Y + tbox2_RiderName(1).Height - lbl2_Riders.Height)

        ' As with the other panels, the riders caption is aligned to the bottom of the first name
        ' box before the panel is hidden, so it sits level with row 1 however many rows follow.
        pnl2_Riders.Visible = False

        'END RIDER panel ---------------------------------------------------------------------------


        'Create the new PONIES toolbar---------------------------------------------------------------------------

        'Add the main PONIES toolbar
        pnl2_Ponies.BorderStyle = BorderStyle
        ' The ponies toolbar has one row per rider, the same count the riders panel uses, so the
        ' pony rows line up one-to-one with the rider rows by index.
        pnl2_Ponies.BackColor = MyBackColour
        Me.pnl_FormDataInfo.Controls.Add(pnl2_Ponies)

        'Add the ponies label
        lbl2_Ponies.Font = Font1b
        lbl2_Ponies.Text = "Ponies:"
        lbl2_Ponies.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_Ponies)

        lbl2_PonyName.Font = Font2c
        lbl2_PonyName.Text = "Name:"
        lbl2_PonyName.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonyName)

        lbl2_PonyLicence.Font = Font2c
        lbl2_PonyLicence.Text = "Licence:"
        lbl2_PonyLicence.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonyLicence)

        lbl2_PonyAge.Font = Font2c
        lbl2_PonyAge.Text = "Age/Born:"
        lbl2_PonyAge.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonyAge)

        lbl2_PonyHeight.Font = Font2c
        lbl2_PonyHeight.Text = "Height:"
        lbl2_PonyHeight.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonyHeight)

        lbl2_PonySex.Font = Font2c
        lbl2_PonySex.Text = "Gender:"
        lbl2_PonySex.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonySex)

        lbl2_PonyOwner.Font = Font2c
        lbl2_PonyOwner.Text = "Owner:"
        lbl2_PonyOwner.AutoSize = True
        pnl2_Ponies.Controls.Add(lbl2_PonyOwner)

        'Loop thru each Pair/Team rider
        For i = 1 To M3b.Comp.NumRidersInUnit

            'Set the pony name textbox sizing and location on the toolbar - NUMBER 1
            tbox2_PonyName(i) = New TextBox
            ' The pony name box uses TbxWidthLicence (150), its licence box the 80-wide level
            ' width, and both the height and gender boxes the 60-wide height width. The owner box
            ' uses the title width.
            tbox2_PonyName(i).Name = "PonyName" & "." & i
            tbox2_PonyName(i).Font = FontDots
            tbox2_PonyName(i).Width = TbxWidthLicence
            AddHandler tbox2_PonyName(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyName(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyName(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonyName(i))

            'Pony Licence
            tbox2_PonyLicence(i) = New TextBox
            tbox2_PonyLicence(i).Name = "PonyLicence" & "." & i
            tbox2_PonyLicence(i).Font = FontDots
            tbox2_PonyLicence(i).Width = TbxWidthLevel
            AddHandler tbox2_PonyLicence(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyLicence(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyLicence(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonyLicence(i))

            'Set the age and location on the toolbar - NUMBER 1
            tbox2_PonyAge(i) = New TextBox
            tbox2_PonyAge(i).Name = "PonyAge" & "." & i
            tbox2_PonyAge(i).Font = FontDots
            tbox2_PonyAge(i).Width = TbxWidthNum
            AddHandler tbox2_PonyAge(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyAge(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyAge(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonyAge(i))

            'PonyHeight
            tbox2_PonyHeight(i) = New TextBox
            tbox2_PonyHeight(i).Name = "PonyHeight" & "." & i
            tbox2_PonyHeight(i).Font = FontDots
            tbox2_PonyHeight(i).Width = TbxWidthHeight
            AddHandler tbox2_PonyHeight(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyHeight(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyHeight(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonyHeight(i))

            'Pony sex
            tbox2_PonySex(i) = New TextBox
            tbox2_PonySex(i).Name = "PonySex" & "." & i
            tbox2_PonySex(i).Font = FontDots
            tbox2_PonySex(i).Width = TbxWidthHeight
            AddHandler tbox2_PonySex(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonySex(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonySex(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonySex(i))

            'Pony owner
            tbox2_PonyOwner(i) = New TextBox
            tbox2_PonyOwner(i).Name = "PonyOwner" & "." & i
            tbox2_PonyOwner(i).Font = FontDots
            tbox2_PonyOwner(i).Width = TbxWidthTitle
            AddHandler tbox2_PonyOwner(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_PonyOwner(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_PonyOwner(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Ponies.Controls.Add(tbox2_PonyOwner(i))

        Next


        'POSITION THE CONTROLS ON THE TOOLBAR

        'Position the TOOLBAR PONIES LABEL
        lbl2_Ponies.Location = New Point(5, 5)

        'Position the 1ST PONY CONTROLS on the toolbar
        lbl2_PonyName.Location = New Point(lbl2_Ponies.Location.X + lbl2_Ponies.Width + 10, 2)
        ' Unlike the riders panel, all first-row boxes are placed column by column first. A single
        ' loop then moves every column down one row at a time.
        tbox2_PonyName(1).Location = New Point(lbl2_PonyName.Location.X, lbl2_PonyName.Location.Y + lbl2_PonyName.Height)

        'Licence
        lbl2_PonyLicence.Location = New Point(tbox2_PonyName(1).Location.X + tbox2_PonyName(1).Width + 10, 2)
        tbox2_PonyLicence(1).Location = New Point(lbl2_PonyLicence.Location.X, lbl2_PonyLicence.Location.Y + lbl2_PonyLicence.Height)

        'Age
        lbl2_PonyAge.Location = New Point(tbox2_PonyLicence(1).Location.X + tbox2_PonyLicence(1).Width + 10, 2)
        tbox2_PonyAge(1).Location = New Point(lbl2_PonyAge.Location.X, lbl2_PonyAge.Location.Y + lbl2_PonyAge.Height)

        'Height
        lbl2_PonyHeight.Location = New Point(tbox2_PonyAge(1).Location.X + tbox2_PonyAge(1).Width + 10, 2)
        tbox2_PonyHeight(1).Location = New Point(lbl2_PonyHeight.Location.X, lbl2_PonyHeight.Location.Y + lbl2_PonyHeight.Height)

        'Sex
        lbl2_PonySex.Location = New Point(tbox2_PonyHeight(1).Location.X + tbox2_PonyHeight(1).Width + 10, 2)
        tbox2_PonySex(1).Location = New Point(lbl2_PonySex.Location.X, lbl2_PonySex.Location.Y + lbl2_PonySex.Height)

        'Owner
        lbl2_PonyOwner.Location = New Point(tbox2_PonySex(1).Location.X + tbox2_PonySex(1).Width + 10, 2)
        tbox2_PonyOwner(1).Location = New Point(lbl2_PonyOwner.Location.X, lbl2_PonyOwner.Location.Y + lbl2_PonyOwner.Height)


        'Position the REST OF THE PONY CONTROLS on the toolbar
        For i = 2 To M3b.Comp.NumRidersInUnit
            ' Each box's Y depends only on the box above it in the same column, so the order of
            ' the six statements inside a row does not matter. The X of each box is that column's
            ' caption X.
            tbox2_PonyName(i).Location = New Point(lbl2_PonyName.Location.X, tbox2_PonyName(i - 1).Location.Y + tbox2_PonyName(i - 1).Height + 5)
            tbox2_PonyLicence(i).Location = New Point(lbl2_PonyLicence.Location.X, tbox2_PonyLicence(i - 1).Location.Y + tbox2_PonyLicence(i - 1).Height + 5)
            tbox2_PonyAge(i).Location = New Point(lbl2_PonyAge.Location.X, tbox2_PonyAge(i - 1).Location.Y + tbox2_PonyAge(i - 1).Height + 5)
            tbox2_PonyHeight(i).Location = New Point(lbl2_PonyHeight.Location.X, tbox2_PonyHeight(i - 1).Location.Y + tbox2_PonyHeight(i - 1).Height + 5)
            tbox2_PonySex(i).Location = New Point(lbl2_PonySex.Location.X, tbox2_PonySex(i - 1).Location.Y + tbox2_PonySex(i - 1).Height + 5)
            tbox2_PonyOwner(i).Location = New Point(lbl2_PonyOwner.Location.X, tbox2_PonyOwner(i - 1).Location.Y + tbox2_PonyOwner(i - 1).Height + 5)
        Next

        'Set the toolbar Height
        pnl2_Ponies.Width = tbox2_PonyOwner(1).Location.X + tbox2_PonyOwner(1).Width + 5
        ' The owner column is the right-most and bottom-most, so row 1 of that column gives the
        ' width and the last row gives the height, with 5 px padding on both.
        pnl2_Ponies.Height = tbox2_PonyOwner(M3b.Comp.NumRidersInUnit).Location.Y + tbox2_PonyOwner(M3b.Comp.NumRidersInUnit).Height + 5

        'Align the ponies Label
        lbl2_Ponies.Location = New Point(lbl2_Ponies.Location.X, tbox2_PonyName(1).Location.Y + tbox2_PonyName(1).Height - lbl2_Ponies.Height)

        ' The ponies caption is aligned to the bottom of the first pony name box before the panel
        ' is hidden.
        pnl2_Ponies.Visible = False

        'END PONIES panel ---------------------------------------------------------------------------


        'Create the new Parents/Guardians toolbar---------------------------------------------------------------------------



        'Add the main PARENTS/GUARDIANS toolbar
        pnl2_Parents.BorderStyle = BorderStyle
        ' The parents/guardians toolbar has three half-width columns (name, phone and email) and
        ' one row per rider.
        pnl2_Parents.BackColor = MyBackColour
        Me.pnl_FormDataInfo.Controls.Add(pnl2_Parents)

        'Add the parents label
        lbl2_Parents.Font = Font1b
        ' The caption spans two lines because of the vbNewLine, so it is about twice as tall as
        ' the other captions. This is why it is later aligned against the second row instead of
        ' the first.
        lbl2_Parents.Text = "Parents" & vbNewLine & "Guardians:"
        lbl2_Parents.AutoSize = True
        pnl2_Parents.Controls.Add(lbl2_Parents)

        lbl2_ParentName.Font = Font2c
        lbl2_ParentName.Text = "Name:"
        lbl2_ParentName.AutoSize = True
        pnl2_Parents.Controls.Add(lbl2_ParentName)

        lbl2_ParentPhone.Font = Font2c
        lbl2_ParentPhone.Text = "Phone:"
        lbl2_ParentPhone.AutoSize = True
        pnl2_Parents.Controls.Add(lbl2_ParentPhone)

        lbl2_ParentEmail.Font = Font2c
        lbl2_ParentEmail.Text = "Email:"
        lbl2_ParentEmail.AutoSize = True
        pnl2_Parents.Controls.Add(lbl2_ParentEmail)


        'Loop thru each Pair/Team rider
        For i = 1 To M3b.Comp.NumRidersInUnit

            'Set the parent name textbox sizing and location on the toolbar - NUMBER 1
            tbox2_ParentName(i) = New TextBox
            ' These boxes use the key "Guardian", not "Parent", even though the fields and labels
            ' say Parent. Any code that matches on Name has to use the Guardian keys.
            tbox2_ParentName(i).Name = "GuardianName" & "." & i
            tbox2_ParentName(i).Font = FontDots
            ' Using / gives a Double, which VB converts back to Integer for Width. The halves
            ' 150/2, 100/2 and 200/2 are exact (75, 50 and 100). An odd base width would be
            ' rounded to even, so 75/2=37.5 would become 38.
            tbox2_ParentName(i).Width = TbxWidthTitle / 2
            AddHandler tbox2_ParentName(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ParentName(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ParentName(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Parents.Controls.Add(tbox2_ParentName(i))

            'Add the phone number
            tbox2_ParentPhone(i) = New TextBox
            tbox2_ParentPhone(i).Name = "GuardianPhone" & "." & i
            tbox2_ParentPhone(i).Font = FontDots
            tbox2_ParentPhone(i).Width = TbxWidthPhone / 2
            AddHandler tbox2_ParentPhone(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ParentPhone(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ParentPhone(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Parents.Controls.Add(tbox2_ParentPhone(i))

            'Add the email address
            tbox2_ParentEmail(i) = New TextBox
            tbox2_ParentEmail(i).Name = "GuardianEmail" & "." & i
            tbox2_ParentEmail(i).Font = FontDots
            tbox2_ParentEmail(i).Width = TbxWidthEmail / 2
            AddHandler tbox2_ParentEmail(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ParentEmail(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ParentEmail(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Parents.Controls.Add(tbox2_ParentEmail(i))

        Next

        'POSITION THE CONTROLS ON THE TOOLBAR
        'Parent name box
        lbl2_Parents.Location = New Point(5, 5)
        ' The columns start 10 px after the two-line caption. Its width is the width of the longer
        ' line, "Guardians:".
        lbl2_ParentName.Location = New Point(lbl2_Parents.Location.X + lbl2_Parents.Width + 10, 2)
        tbox2_ParentName(1).Location = New Point(lbl2_ParentName.Location.X, lbl2_ParentName.Location.Y + lbl2_ParentName.Height)

        'Phone
        lbl2_ParentPhone.Location = New Point(tbox2_ParentName(1).Location.X + tbox2_ParentName(1).Width + 10, 2)
        tbox2_ParentPhone(1).Location = New Point(lbl2_ParentPhone.Location.X, lbl2_ParentPhone.Location.Y + lbl2_ParentPhone.Height)

        'Email
        lbl2_ParentEmail.Location = New Point(tbox2_ParentPhone(1).Location.X + tbox2_ParentPhone(1).Width + 10, 2)
        tbox2_ParentEmail(1).Location = New Point(lbl2_ParentEmail.Location.X, lbl2_ParentEmail.Location.Y + lbl2_ParentEmail.Height)

        'Position the REST OF THE CONTROLS on the toolbar
        For i = 2 To M3b.Comp.NumRidersInUnit
            ' Each later row follows 5 px below the row above it in its own column, just as on the
            ' ponies panel.
            tbox2_ParentName(i).Location = New Point(lbl2_ParentName.Location.X, tbox2_ParentName(i - 1).Location.Y + tbox2_ParentName(i - 1).Height + 5)
            tbox2_ParentPhone(i).Location = New Point(lbl2_ParentPhone.Location.X, tbox2_ParentPhone(i - 1).Location.Y + tbox2_ParentPhone(i - 1).Height + 5)
            tbox2_ParentEmail(i).Location = New Point(lbl2_ParentEmail.Location.X, tbox2_ParentEmail(i - 1).Location.Y + tbox2_ParentEmail(i - 1).Height + 5)
        Next

        'Set the toolbar Height
        pnl2_Parents.Width = tbox2_ParentEmail(1).Location.X + tbox2_ParentEmail(1).Width + 5
        ' The panel is sized from the email column. The caption's bottom edge is then set to the
        ' bottom of the second name box, which suits its two lines of text. Because this reads
        ' slot 2, this panel needs at least two riders in the unit.
        pnl2_Parents.Height = tbox2_ParentEmail(M3b.Comp.NumRidersInUnit).Location.Y + tbox2_ParentEmail(M3b.Comp.NumRidersInUnit).Height + 5

        'Align the parents Label
        lbl2_Parents.Location = New Point(lbl2_Parents.Location.X, tbox2_ParentName(2).Location.Y + tbox2_ParentName(2).Height - lbl2_Parents.Height)

        ' The panel is left hidden like the others.
        pnl2_Parents.Visible = False

        'END PARENT/GUARDIAN panel ---------------------------------------------------------------------------


        'Create the new GROOMS toolbar---------------------------------------------------------------------------


        'Add the main GROOMS toolbar
        pnl2_Grooms.BorderStyle = BorderStyle
        ' The grooms toolbar has the same layout as the parents one: half-width name, phone and
        ' email columns, one row per rider.
        pnl2_Grooms.BackColor = MyBackColour
        Me.pnl_FormDataInfo.Controls.Add(pnl2_Grooms)

        'Add the grooms label
        lbl2_Grooms.Font = Font1b
        lbl2_Grooms.Text = "Grooms:"
        lbl2_Grooms.AutoSize = True
        pnl2_Grooms.Controls.Add(lbl2_Grooms)

        lbl2_GroomName.Font = Font2c
        lbl2_GroomName.Text = "Name:"
        lbl2_GroomName.AutoSize = True
        pnl2_Grooms.Controls.Add(lbl2_GroomName)

        lbl2_GroomPhone.Font = Font2c
        lbl2_GroomPhone.Text = "Phone:"
        lbl2_GroomPhone.AutoSize = True
        pnl2_Grooms.Controls.Add(lbl2_GroomPhone)

        lbl2_GroomEmail.Font = Font2c
        lbl2_GroomEmail.Text = "Email:"
        lbl2_GroomEmail.AutoSize = True
        pnl2_Grooms.Controls.Add(lbl2_GroomEmail)

        'Loop thru each Pair/Team rider
        For i = 1 To M3b.Comp.NumRidersInUnit

            'Set the groom name textbox sizing and location on the toolbar - NUMBER 1
            tbox2_GroomName(i) = New TextBox
            tbox2_GroomName(i).Name = "GroomName" & "." & i
            tbox2_GroomName(i).Font = FontDots
            ' The same halving applies as on the parents panel, giving boxes 75, 50 and 100 px
            ' wide.
            tbox2_GroomName(i).Width = TbxWidthTitle / 2
            AddHandler tbox2_GroomName(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_GroomName(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_GroomName(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Grooms.Controls.Add(tbox2_GroomName(i))

            'Add the phone number
            tbox2_GroomPhone(i) = New TextBox
            tbox2_GroomPhone(i).Name = "GroomPhone" & "." & i
            tbox2_GroomPhone(i).Font = FontDots
            tbox2_GroomPhone(i).Width = TbxWidthPhone / 2
            AddHandler tbox2_GroomPhone(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_GroomPhone(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_GroomPhone(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Grooms.Controls.Add(tbox2_GroomPhone(i))

            'Add the email address
            tbox2_GroomEmail(i) = New TextBox
            tbox2_GroomEmail(i).Name = "GroomEmail" & "." & i
            tbox2_GroomEmail(i).Font = FontDots
            tbox2_GroomEmail(i).Width = TbxWidthEmail / 2

            AddHandler tbox2_GroomEmail(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_GroomEmail(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_GroomEmail(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_Grooms.Controls.Add(tbox2_GroomEmail(i))

        Next

        'POSITION THE CONTROLS ON THE TOOLBAR
        'Groom name box
        lbl2_Grooms.Location = New Point(5, 5)
        lbl2_GroomName.Location = New Point(lbl2_Grooms.Location.X + lbl2_Grooms.Width + 10, 2)
        tbox2_GroomName(1).Location = New Point(lbl2_GroomName.Location.X, lbl2_GroomName.Location.Y + lbl2_GroomName.Height)

        'Phone
        lbl2_GroomPhone.Location = New Point(tbox2_GroomName(1).Location.X + tbox2_GroomName(1).Width + 10, 2)
        tbox2_GroomPhone(1).Location = New Point(lbl2_GroomPhone.Location.X, lbl2_GroomPhone.Location.Y + lbl2_GroomPhone.Height)

        'Email
        lbl2_GroomEmail.Location = New Point(tbox2_GroomPhone(1).Location.X + tbox2_GroomPhone(1).Width + 10, 2)
        tbox2_GroomEmail(1).Location = New Point(lbl2_GroomEmail.Location.X, lbl2_GroomEmail.Location.Y + lbl2_GroomEmail.Height)

        'Position the REST OF THE GROOMS CONTROLS on the toolbar
        For i = 2 To M3b.Comp.NumRidersInUnit
            ' Later rows stack 5 px apart under row 1 of their own column.
            tbox2_GroomName(i).Location = New Point(lbl2_GroomName.Location.X, tbox2_GroomName(i - 1).Location.Y + tbox2_GroomName(i - 1).Height + 5)
            tbox2_GroomPhone(i).Location = New Point(lbl2_GroomPhone.Location.X, tbox2_GroomPhone(i - 1).Location.Y + tbox2_GroomPhone(i - 1).Height + 5)
            tbox2_GroomEmail(i).Location = New Point(lbl2_GroomEmail.Location.X, tbox2_GroomEmail(i - 1).Location.Y + tbox2_GroomEmail(i - 1).Height + 5)
        Next

        'Set the toolbar Height
        pnl2_Grooms.Width = tbox2_GroomEmail(1).Location.X + tbox2_GroomEmail(1).Width + 5
        ' The width comes from row 1 of the email column and the height from the last rider's
        ' email box. The caption fits on one line, so it is aligned to the first name box rather
        ' than the second.
        pnl2_Grooms.Height = tbox2_GroomEmail(M3b.Comp.NumRidersInUnit).Location.Y + tbox2_GroomEmail(M3b.Comp.NumRidersInUnit).Height + 5

        'Align the grooms Label
        lbl2_Grooms.Location = New Point(lbl2_Grooms.Location.X, tbox2_GroomName(1).Location.Y + tbox2_GroomName(1).Height - lbl2_Grooms.Height)

        pnl2_Grooms.Visible = False

        'END GROOMS panel ---------------------------------------------------------------------------

        'Create the new ARENA PARTY toolbar---------------------------------------------------------------------------

        'Add the main ARENA PARTY toolbar
        pnl2_ArenaParty.BorderStyle = BorderStyle
        ' The arena party toolbar always has exactly two rows, whatever the number of riders, so
        ' its arrays only need slots 1 and 2.
        pnl2_ArenaParty.BackColor = MyBackColour
        Me.pnl_FormDataInfo.Controls.Add(pnl2_ArenaParty)

        'Add the ARENA PARTY NAME
        lbl2_ArenaParty.Font = Font1b
        lbl2_ArenaParty.Text = "Arena" & vbNewLine & "Party:"
        lbl2_ArenaParty.AutoSize = True
        pnl2_ArenaParty.Controls.Add(lbl2_ArenaParty)

        lbl2_ArenaPartyName.Font = Font2c
        lbl2_ArenaPartyName.Text = "Name:"
        lbl2_ArenaPartyName.AutoSize = True
        pnl2_ArenaParty.Controls.Add(lbl2_ArenaPartyName)

        lbl2_ArenaPartyClub.Font = Font2c
        lbl2_ArenaPartyClub.Text = "Club:"
        lbl2_ArenaPartyClub.AutoSize = True
        pnl2_ArenaParty.Controls.Add(lbl2_ArenaPartyClub)

        ' This panel and the assistant referee panel use fixed loops of two. Their rows are placed
        ' one by one below rather than in a loop, so adding a third slot means changing the loop
        ' bound and adding the placement lines as well.
        For i = 1 To 2

            'Set the ARENA PARTY NAME textbox sizing and location on the toolbar - NUMBER 1
            tbox2_ArenaPartyName(i) = New TextBox
            tbox2_ArenaPartyName(i).Name = "ArenaPartyName" & "." & i
            tbox2_ArenaPartyName(i).Font = FontDots
            tbox2_ArenaPartyName(i).Width = TbxWidthTitle
            AddHandler tbox2_ArenaPartyName(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ArenaPartyName(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ArenaPartyName(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_ArenaParty.Controls.Add(tbox2_ArenaPartyName(i))

            'Add the clubs name
            tbox2_ArenaPartyClub(i) = New TextBox
            tbox2_ArenaPartyClub(i).Name = "ArenaPartyClub" & "." & i
            tbox2_ArenaPartyClub(i).Font = FontDots
            tbox2_ArenaPartyClub(i).Width = TbxWidthClub
            AddHandler tbox2_ArenaPartyClub(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_ArenaPartyClub(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_ArenaPartyClub(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_ArenaParty.Controls.Add(tbox2_ArenaPartyClub(i))

        Next

        'POSITION THE CONTROLS ON THE TOOLBAR

        'AA PARTY box
        lbl2_ArenaParty.Location = New Point(5, 5)

        'Position the TOOLBAR 1 name and club
        lbl2_ArenaPartyName.Location = New Point(lbl2_ArenaParty.Location.X + lbl2_ArenaParty.Width + 10, 2)
        ' The second name box is placed 5 px below the first, at the caption's X.
        tbox2_ArenaPartyName(1).Location = New Point(lbl2_ArenaPartyName.Location.X, lbl2_ArenaPartyName.Location.Y + lbl2_ArenaPartyName.Height)
        tbox2_ArenaPartyName(2).Location = New Point(lbl2_ArenaPartyName.Location.X, tbox2_ArenaPartyName(1).Location.Y + tbox2_ArenaPartyName(1).Height + 5)

        'Club
        lbl2_ArenaPartyClub.Location = New Point(tbox2_ArenaPartyName(1).Location.X + tbox2_ArenaPartyName(1).Width + 10, 2)
        ' The club column starts 10 px after the first name box and stacks its two boxes the same
        ' way.
        tbox2_ArenaPartyClub(1).Location = New Point(lbl2_ArenaPartyClub.Location.X, lbl2_ArenaPartyClub.Location.Y + lbl2_ArenaPartyClub.Height)
        tbox2_ArenaPartyClub(2).Location = New Point(lbl2_ArenaPartyClub.Location.X, tbox2_ArenaPartyClub(1).Location.Y + tbox2_ArenaPartyClub(1).Height + 5)

        'Set the toolbar Height
        pnl2_ArenaParty.Width = tbox2_ArenaPartyClub(1).Location.X + tbox2_ArenaPartyClub(1).Width + 5
        ' The height comes from the second club box, with 5 px padding. After that, the two-line
        ' caption gets a fixed Y of 15 rather than being aligned to a box, so a change in font
        ' size will not move it.
        pnl2_ArenaParty.Height = tbox2_ArenaPartyClub(2).Location.Y + tbox2_ArenaPartyClub(2).Height + 5

        'Align the arena party Label
        lbl2_ArenaParty.Location = New Point(lbl2_ArenaParty.Location.X, 15)

        pnl2_ArenaParty.Visible = False

        'END ARENA PARTY panel ---------------------------------------------------------------------------

        'Create the new ASSISTANT REFEREES toolbar---------------------------------------------------------------------------

        'Add the main ASS REFEREES toolbar
        pnl2_AssRef.BorderStyle = BorderStyle
        ' The assistant referee toolbar has two fixed rows and four columns: name, club, grade and
        ' age.
        pnl2_AssRef.BackColor = MyBackColour
        Me.pnl_FormDataInfo.Controls.Add(pnl2_AssRef)

        'Add the ASS REFEREES NAME
        lbl2_AssRef.Font = Font1b
        ' Like the parents and arena party captions, this one spans two lines because of
        ' vbNewLine.
        lbl2_AssRef.Text = "Assistant" & vbNewLine & "Referees:"
        lbl2_AssRef.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRef)

        lbl2_AssRefName.Font = Font2c
        lbl2_AssRefName.Text = "Name:"
        lbl2_AssRefName.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRefName)

        lbl2_AssRefClub.Font = Font2c
        lbl2_AssRefClub.Text = "Club:"
        lbl2_AssRefClub.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRefClub)

        lbl2_AssRefLevel.Font = Font2c
        lbl2_AssRefLevel.Text = "Grade:"
        lbl2_AssRefLevel.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRefLevel)

        lbl2_AssRefAge.Font = Font2c
        lbl2_AssRefAge.Text = "Age/Born:"
        lbl2_AssRefAge.AutoSize = True
        pnl2_AssRef.Controls.Add(lbl2_AssRefAge)

        ' Both referee slots get the same set of four boxes and the same shared handlers. The slot
        ' number after the dot in each Name tells the two apart.
        For i = 1 To 2

            'Set the ASS REFEREES NAME textbox sizing and location on the toolbar - NUMBER 1
            tbox2_AssRefName(i) = New TextBox
            tbox2_AssRefName(i).Name = "AssRefName" & "." & i
            tbox2_AssRefName(i).Font = FontDots
            tbox2_AssRefName(i).Width = TbxWidthTitle
            AddHandler tbox2_AssRefName(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefName(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefName(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_AssRef.Controls.Add(tbox2_AssRefName(i))

            'Add the clubs name
            tbox2_AssRefClub(i) = New TextBox
            tbox2_AssRefClub(i).Name = "AssRefClub" & "." & i
            tbox2_AssRefClub(i).Font = FontDots
            tbox2_AssRefClub(i).Width = TbxWidthClub
            AddHandler tbox2_AssRefClub(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefClub(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefClub(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_AssRef.Controls.Add(tbox2_AssRefClub(i))

            'Add the grade
            tbox2_AssRefLevel(i) = New TextBox
            ' The grade boxes use the key "AssRefLevel", although their caption reads "Grade:".
            tbox2_AssRefLevel(i).Name = "AssRefLevel" & "." & i
            tbox2_AssRefLevel(i).Font = FontDots
            tbox2_AssRefLevel(i).Width = TbxWidthLevel
            AddHandler tbox2_AssRefLevel(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefLevel(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefLevel(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_AssRef.Controls.Add(tbox2_AssRefLevel(i))

            'Set the age and location on the toolbar - NUMBER 1
            tbox2_AssRefAge(i) = New TextBox
            tbox2_AssRefAge(i).Name = "AssRefAge" & "." & i
            tbox2_AssRefAge(i).Font = FontDots
            tbox2_AssRefAge(i).Width = TbxWidthNum
            AddHandler tbox2_AssRefAge(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_AssRefAge(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_AssRefAge(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_AssRef.Controls.Add(tbox2_AssRefAge(i))

        Next

        'POSITION THE CONTROLS ON THE TOOLBAR

        'ASS REFEREES box
        lbl2_AssRef.Location = New Point(5, 5)

        'Position the TOOLBAR 1 name and club
        lbl2_AssRefName.Location = New Point(lbl2_AssRef.Location.X + lbl2_AssRef.Width + 10, 2)
        ' Each column places row 2 exactly 5 px below row 1. With a first row at y 18 and boxes 20
        ' high, row 2 sits at y 43.
        tbox2_AssRefName(1).Location = New Point(lbl2_AssRefName.Location.X, lbl2_AssRefName.Location.Y + lbl2_AssRefName.Height)
        tbox2_AssRefName(2).Location = New Point(lbl2_AssRefName.Location.X, tbox2_AssRefName(1).Location.Y + tbox2_AssRefName(1).Height + 5)

        'Club
        lbl2_AssRefClub.Location = New Point(tbox2_AssRefName(1).Location.X + tbox2_AssRefName(1).Width + 10, 2)
        tbox2_AssRefClub(1).Location = New Point(lbl2_AssRefClub.Location.X, lbl2_AssRefClub.Location.Y + lbl2_AssRefClub.Height)
        tbox2_AssRefClub(2).Location = New Point(lbl2_AssRefClub.Location.X, tbox2_AssRefClub(1).Location.Y + tbox2_AssRefClub(1).Height + 5)

        'Level
        lbl2_AssRefLevel.Location = New Point(tbox2_AssRefClub(1).Location.X + tbox2_AssRefClub(1).Width + 10, 2)
        tbox2_AssRefLevel(1).Location = New Point(lbl2_AssRefLevel.Location.X, lbl2_AssRefLevel.Location.Y + lbl2_AssRefLevel.Height)
        tbox2_AssRefLevel(2).Location = New Point(lbl2_AssRefLevel.Location.X, tbox2_AssRefLevel(1).Location.Y + tbox2_AssRefLevel(1).Height + 5)

        'Age
        lbl2_AssRefAge.Location = New Point(tbox2_AssRefLevel(1).Location.X + tbox2_AssRefLevel(1).Width + 10, 2)
        tbox2_AssRefAge(1).Location = New Point(lbl2_AssRefAge.Location.X, lbl2_AssRefAge.Location.Y + lbl2_AssRefAge.Height)
        tbox2_AssRefAge(2).Location = New Point(lbl2_AssRefAge.Location.X, tbox2_AssRefAge(1).Location.Y + tbox2_AssRefAge(1).Height + 5)

        'Set the toolbar Height
        pnl2_AssRef.Width = tbox2_AssRefAge(1).Location.X + tbox2_AssRefAge(1).Width + 5
        ' The width is the right edge of the age column plus 5. The height is the top of the
        ' second age box plus a row height plus 5, which gives 43+20+5=68 in the example.
        pnl2_AssRef.Height = tbox2_AssRefAge(2).Location.Y + tbox2_AssRefLevel(2).Height + 5

        'Align the assistant referees Label
        lbl2_AssRef.Location = New Point(lbl2_AssRef.Location.X, 15)

        ' The caption is given a fixed Y of 15, as on the arena party panel, and the panel is then
        ' hidden.
        pnl2_AssRef.Visible = False

        'END ASS REFEREES panel ---------------------------------------------------------------------------

        'Create the new ADDITIONAL INFO toolbar---------------------------------------------------------------------------


        'ADDITIONAL INFO on this form
        'Add the main ADDITIONAL INFO toolbar
        pnl2_AddInfo.BorderStyle = BorderStyle
        ' The additional info toolbar holds a single free-text box next to its two-line caption.
        pnl2_AddInfo.BackColor = MyBackColour
        Me.pnl_FormDataInfo.Controls.Add(pnl2_AddInfo)

        'Add the ADDITIONAL INFO lbl
        lbl2_AddInfo.Font = Font1b
        lbl2_AddInfo.Text = "Additional" & vbNewLine & "Info:"
        lbl2_AddInfo.AutoSize = True
        pnl2_AddInfo.Controls.Add(lbl2_AddInfo)


        'Set the ADDITIONAL INFO textbox sizing and location on the toolbar
        tbox2_AddInfo.Name = "AddInfo" & ".1"
        tbox2_AddInfo.Font = FontDots
        tbox2_AddInfo.Width = TbxWidthNote
        tbox2_AddInfo.Height = TbxHeightNote
        ' Multiline lets the note run over several lines inside the 500 by 50 box. The box keeps
        ' the same key.slot naming, "AddInfo.1", as the other data boxes.
        tbox2_AddInfo.Multiline = True
        AddHandler tbox2_AddInfo.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler tbox2_AddInfo.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler tbox2_AddInfo.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        pnl2_AddInfo.Controls.Add(tbox2_AddInfo)

        'POSITION THE CONTROLS ON THE TOOLBAR

        'ADDITIONAL INFO - toolbar
        lbl2_AddInfo.Location = New Point(5, 5)
        ' The caption and the note box both start at y 5, with the box 10 px to the right of the
        ' caption.
        tbox2_AddInfo.Location = New Point(lbl2_AddInfo.Location.X + lbl2_AddInfo.Width + 10, 5)

        'Set the toolbar Height
        pnl2_AddInfo.Width = tbox2_AddInfo.Location.X + tbox2_AddInfo.Width + 5
        ' With the box at y 5 and 50 high, the panel is 5+50+5=60 high. Its width is the box's X
        ' plus 500 plus 5.
        pnl2_AddInfo.Height = tbox2_AddInfo.Location.Y + tbox2_AddInfo.Height + 5

        pnl2_AddInfo.Visible = False

        'END ADDITIONAL INFO panel ---------------------------------------------------------------------------

        'Create the new NATIONAL FLAG toolbar---------------------------------------------------------------------------

        'NATIONAL FLAG on this form
        'Add the main NATIONAL FLAG toolbar
        pnl2_NationalFlag.BorderStyle = BorderStyle
        ' The national flag toolbar shows one flag slot for a team competition and two for a pair
        ' competition. Each slot is a picture box with a nationality box under it.
        pnl2_NationalFlag.BackColor = MyBackColour
        Me.pnl_FormDataInfo.Controls.Add(pnl2_NationalFlag)

        'Add the pair/team name
        lbl2_NationalFlag.Font = Font1b
        ' The caption fits on one line for "Pair" and is split over two lines for "Team". For any
        ' other Type the Text is left as it was. The caption is hidden in both of the layouts
        ' below in any case.
        If M3b.Comp.Type = "Pair" Then lbl2_NationalFlag.Text = "National Flag:"
        If M3b.Comp.Type = "Team" Then lbl2_NationalFlag.Text = "National" & vbNewLine & "Flag:"
        lbl2_NationalFlag.AutoSize = True
        pnl2_NationalFlag.Controls.Add(lbl2_NationalFlag)

        ' The attach button is added to the panel but never positioned, and both layouts below
        ' hide it.
        btn2_AttachFlagManually.Text = "Attach Flag"
        pnl2_NationalFlag.Controls.Add(btn2_AttachFlagManually)

        'NATIONAL FLAG way 1 - manual attachment
        For i = 1 To 2

            'PictureBOX
            pbox2_NationalFlag(i) = New PictureBox
            ' Each flag picture box has a fixed size of 143 by 84, a single-line border unlike the
            ' borderless panel, and StretchImage, which scales any picture to fill the box without
            ' keeping its proportions.
            pbox2_NationalFlag(i).Size = New Size(143, 84)
            pbox2_NationalFlag(i).BorderStyle = BorderStyle.FixedSingle
            pbox2_NationalFlag(i).SizeMode = PictureBoxSizeMode.StretchImage
            pnl2_NationalFlag.Controls.Add(pbox2_NationalFlag(i))

            'Choose the nationality
            tbox2_NationalFlag(i) = New TextBox
            ' The nationality boxes share the usual handlers and are named Nationality.1 and
            ' Nationality.2. The 150 px width set here is overwritten below to match the picture
            ' box.
            tbox2_NationalFlag(i).Name = "Nationality" & "." & i
            tbox2_NationalFlag(i).Font = FontDots
            tbox2_NationalFlag(i).Width = TbxWidthAge
            AddHandler tbox2_NationalFlag(i).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler tbox2_NationalFlag(i).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler tbox2_NationalFlag(i).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            pnl2_NationalFlag.Controls.Add(tbox2_NationalFlag(i))
        Next

        'Set the National Flag settings for PAIR Comps
        If M3b.Comp.Type = "Pair" Then
            ' In a pair competition the two flag slots stack vertically down the left edge at X 5,
            ' and the caption and button are hidden.
            lbl2_NationalFlag.Visible = False
            btn2_AttachFlagManually.Visible = False

            'PictureBOX - only visible for ATTACH FLAG METHOD
            pbox2_NationalFlag(1).Location = New Point(5, 5)
            ' Each nationality box goes 5 px under its picture and is made exactly as wide as the
            ' picture (143). With the first picture at y 5, the first box lands at 5+84+5=94.
            tbox2_NationalFlag(1).Location = New Point(5, pbox2_NationalFlag(1).Location.Y + pbox2_NationalFlag(1).Height + 5)
            tbox2_NationalFlag(1).Width = pbox2_NationalFlag(1).Width

            ' The second picture starts 15 px below the first nationality box. If that box is 20
            ' high, the picture is at 94+20+15=129 and its box at 129+84+5=218.
            pbox2_NationalFlag(2).Location = New Point(5, tbox2_NationalFlag(1).Location.Y + tbox2_NationalFlag(1).Height + 15)
            tbox2_NationalFlag(2).Location = New Point(5, pbox2_NationalFlag(2).Location.Y + pbox2_NationalFlag(2).Height + 5)
            tbox2_NationalFlag(2).Width = pbox2_NationalFlag(2).Width

            'Set the toolbar in panel
            pnl2_NationalFlag.Width = tbox2_NationalFlag(2).Location.X + tbox2_NationalFlag(2).Width + 5
            ' The panel is 5+143+5=153 wide. In the example it is 218+20+5=243 high.
            pnl2_NationalFlag.Height = tbox2_NationalFlag(2).Location.Y + tbox2_NationalFlag(2).Height + 5

            ' The panel is hidden only inside the Pair and Team branches. For any other Type
            ' neither branch runs, so the flag controls keep their default positions and the
            ' panel's visibility is not changed.
            pnl2_NationalFlag.Visible = False
        End If

        'Set the National FLAG Settings for TEAM Comps
        If M3b.Comp.Type = "Team" Then
            ' In a team competition only the first flag slot is laid out, in the same way as for a
            ' pair.
            lbl2_NationalFlag.Visible = False
            btn2_AttachFlagManually.Visible = False

            'PictureBOX - only visible for ATTACH FLAG METHOD
            pbox2_NationalFlag(1).Location = New Point(5, 5)
            tbox2_NationalFlag(1).Location = New Point(pbox2_NationalFlag(1).Location.X, pbox2_NationalFlag(1).Location.Y + pbox2_NationalFlag(1).Height + 5)
            tbox2_NationalFlag(1).Width = pbox2_NationalFlag(1).Width

            'Set the 2nd one to disappear
            pbox2_NationalFlag(2).Visible = False
            ' The second slot's picture box and nationality box are still created and wired, but
            ' they are hidden, so only slot 1 takes input.
            tbox2_NationalFlag(2).Visible = False

            'Set the toolbar in panel
            pnl2_NationalFlag.Width = tbox2_NationalFlag(1).Location.X + tbox2_NationalFlag(1).Width + 5
            ' The panel has room for one slot only, 153 wide and, with 20-high boxes, 94+20+5=119
            ' high. It is then hidden like the other panels.
            pnl2_NationalFlag.Height = tbox2_NationalFlag(1).Location.Y + tbox2_NationalFlag(1).Height + 5

            pnl2_NationalFlag.Visible = False
        End If

    End Sub

#End Region


End Class
