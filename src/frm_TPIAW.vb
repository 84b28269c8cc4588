#Region "Imports"
#End Region 'Imports
Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form
#Region "Control Events"
    '******************************************************************************************************
    Private Sub CreateControlsTEAM()

        ' Builds the hidden team entry panels inside pnl_FormDataInfo: unit, trainer, riders,
        ' ponies, parents or guardians, grooms, arena party, assistant referees, additional info
        ' and national flags. Each panel gets its labels and boxes, is laid out and sized to fit
        ' its contents, then hidden. Its position inside pnl_FormDataInfo is not set here. The
        ' panels, all labels, and the unit and additional info text boxes are used without New, so
        ' they must exist before this runs. The trainer boxes, the per-row boxes and the flag
        ' controls are created here.
        MsgBox("Not Use!")

        ' The panels take no border. From here on, the local name BorderStyle hides the enum type
        ' within this method.
        Dim BorderStyle As BorderStyle = BorderStyle.None
        ' Each panel's background is set to the parent panel's own BackColor, so the panels show
        ' no edge against it.
        Dim BorderColor As Color = Me.pnl_FormDataInfo.BackColor
        ' All five fonts below share this family name. The Font constructor used here takes its
        ' size in points, so the AutoSize labels and the text boxes grow with these sizes, and
        ' every Location computed from a Width or Height moves with them.
        Dim FontName As String = "Microsoft Sans Serif"
        ' Font sizes go by the values, not the names. Fnt12B and Fnt13B are 16 pt and Fnt14B is 20
        ' pt, all bold italic. Fnt8B and Fnt8R are 10 pt, bold italic and regular.
        Dim Fnt12B As Font = New Font(FontName, 16, FontStyle.Bold Or FontStyle.Italic)
        ' Fnt13B is the font of every section caption, from the team name caption to the national
        ' flag caption. Each section's first column starts 10 px right of that caption, so a
        ' change to this font moves the first column of every section.
        Dim Fnt13B As Font = New Font(FontName, 16, FontStyle.Bold Or FontStyle.Italic)
        ' Fnt14B is used only by the team name box. It makes that box taller than any other box
        ' here, which is why the unit section later moves the box and its caption so that they end
        ' at the same bottom edge as the smaller boxes.
        Dim Fnt14B As Font = New Font(FontName, 20, FontStyle.Bold Or FontStyle.Italic)
        ' Fnt8B is the font of each column caption and of the small unit captions. Each first box
        ' is placed right under its caption, so the caption height sets how far below Y 2 row 1
        ' begins, and with it every later row and each panel height.
        Dim Fnt8B As Font = New Font(FontName, 10, FontStyle.Bold Or FontStyle.Italic)
        ' Fnt8R is the font of every text box except the team name box, including the additional
        ' info box and the flag name boxes. The single-line boxes get no Height, so this font
        ' alone decides their height and so the spacing of every row.
        Dim Fnt8R As Font = New Font(FontName, 10, FontStyle.Regular)
        ' Widths are in pixels. Only the additional info box has its height set; every other text
        ' box takes the height its font gives it. All row spacing below is computed from those
        ' heights.
        Dim UnitNameWidth As Integer = 400
        ' Each unit width below is used only by its own unit box. Changing one shifts just the
        ' unit columns to its right and the unit panel width; no other section reads these values.
        Dim UnitColorWidth As Integer = 150
        Dim UnitClubWidth As Integer = 80
        Dim UnitPhoneWidth As Integer = 100
        ' The email box is the rightmost unit box, so its X plus UnitEmailWidth plus a 5 px margin
        ' gives the unit panel width.
        Dim UnitEmailWidth As Integer = 200
        ' The trainer width values are also used by the pony age column, the guardian and groom
        ' phone columns, and all arena party and assistant referee columns. Changing one of them
        ' resizes those panels too.
        Dim TrainerNameWidth As Integer = 150
        Dim TrainerClubWidth As Integer = 80
        Dim TrainerLicenceWidth As Integer = 80
        Dim TrainerAgeWidth As Integer = 100
        Dim TrainerPhoneWidth As Integer = 100
        ' TrainerEmailWidth is used only by the trainer email box. That box is the rightmost
        ' trainer column, so this value decides where the trainer panel ends and affects no other
        ' section.
        Dim TrainerEmailWidth As Integer = 200
        ' The rider width values are also used by the pony name, licence and height columns and
        ' the guardian and groom name and email columns. Changing one of them resizes those panels
        ' too.
        Dim RiderNameWidth As Integer = 150
        Dim RiderClubWidth As Integer = 80
        Dim RiderLicenceWidth As Integer = 80
        Dim RiderAgeWidth As Integer = 100
        Dim RiderPhoneWidth As Integer = 100
        ' RiderEmailWidth also sizes the guardian and groom email boxes. Email is the rightmost
        ' column in those two panels, so this value also sets the width of the rider, guardian and
        ' groom panels.
        Dim RiderEmailWidth As Integer = 200
        ' Height is the rightmost pony column, so RiderHeightWidth also decides where the pony
        ' panel ends.
        Dim RiderHeightWidth As Integer = 60
        ' RiderWeightWidth is used only by the weight column, the rightmost rider column, so it
        ' sets the right edge of the rider panel.
        Dim RiderWeightWidth As Integer = 60
        ' AddInfoWidth and AddInfoHeight size the one additional info box, and the panel wraps
        ' that box with a 5 px margin on the right and at the bottom.
        Dim AddInfoWidth As Integer = 500
        Dim AddInfoHeight As Integer = 50
        ' NationalFlagWidth sets only the width of the flag name boxes. The picture size is given
        ' as fixed numbers in the flag loop and does not depend on this value.
        Dim NationalFlagWidth As Integer = 150
        ' IDX starts at 1 in every loop, so index 0 of each control array is never filled. Each
        ' rider-based array needs room for index Comp.NumRidersInUnit. The arena party, assistant
        ' referee and flag arrays need room for index 2.
        Dim IDX As Integer

        '****************************************************************
        'Section:[Unit]
        Me.pnl2_Unit.BorderStyle = BorderStyle
        Me.pnl2_Unit.BackColor = BorderColor
        ' The panel is added before its children are laid out. Only its size is set here, not its
        ' Location.
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_Unit)

        ' PROPERTIES:[Label]
        Me.lbl2_UnitName.Font = Fnt13B
        ' AutoSize makes each label's Width and Height follow its Font and Text. The layout step
        ' below reads those sizes, so Font and Text must be set before it runs.
        Me.lbl2_UnitName.Text = "Team Name:"
        Me.lbl2_UnitName.AutoSize = True
        ' Every label and box is added to its section panel. Its Location below is therefore
        ' relative to that panel, not to pnl_FormDataInfo.
        Me.pnl2_Unit.Controls.Add(Me.lbl2_UnitName)

        ' PROPERTIES:[Label]
        Me.lbl2_UnitClub.Font = Fnt8B
        ' The small unit captions use Fnt8B. Their height, not the taller team name caption's,
        ' decides where the colour, club, phone and email boxes start.
        Me.lbl2_UnitClub.Text = "Club:"
        Me.lbl2_UnitClub.AutoSize = True
        Me.pnl2_Unit.Controls.Add(Me.lbl2_UnitClub)
        Me.lbl2_UnitColor.Font = Fnt8B
        Me.lbl2_UnitColor.Text = "Riding Colour:"
        Me.lbl2_UnitColor.AutoSize = True
        Me.pnl2_Unit.Controls.Add(Me.lbl2_UnitColor)
        Me.lbl2_UnitPhone.Font = Fnt8B
        Me.lbl2_UnitPhone.Text = "Phone:"
        Me.lbl2_UnitPhone.AutoSize = True
        Me.pnl2_Unit.Controls.Add(Me.lbl2_UnitPhone)
        Me.lbl2_UnitEmail.Font = Fnt8B
        Me.lbl2_UnitEmail.Text = "Email:"
        Me.lbl2_UnitEmail.AutoSize = True
        Me.pnl2_Unit.Controls.Add(Me.lbl2_UnitEmail)

        ' PROPERTIES:[TextBox]
        Me.tbox2_UnitName.Name = "UnitName." & CStr(1)
        ' With the 20 pt font this box is taller than the 10 pt boxes beside it. The panel height
        ' is still computed from the email box, and this box is moved afterwards to fit inside it.
        Me.tbox2_UnitName.Font = Fnt14B
        ' At 400 px the team name box is the widest box in the unit row, and the colour, club,
        ' phone and email columns all start to the right of it.
        Me.tbox2_UnitName.Width = UnitNameWidth
        ' AddHandler adds to whatever handlers are already attached. The unit boxes are not
        ' recreated here, so a second call of this method would make each of their events run the
        ' handler twice.
        AddHandler Me.tbox2_UnitName.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        ' The same MouseDown, KeyPress and Leave handlers are attached to every data box built in
        ' this method except the flag name boxes. Each box's Name is set before its handlers are
        ' attached and carries a field prefix and an index after a dot.
        AddHandler Me.tbox2_UnitName.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler Me.tbox2_UnitName.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        ' Once the box is a child of pnl2_Unit, hiding that panel at the end of the section also
        ' hides the box, and the box moves with the panel wherever other code places it.
        Me.pnl2_Unit.Controls.Add(Me.tbox2_UnitName)

        ' PROPERTIES:[TextBox]
        Me.tbox2_UnitClub.Name = "UnitClub." & CStr(1)
        Me.tbox2_UnitClub.Font = Fnt8R
        ' UnitClubWidth is the narrowest unit width. Even so, the club box still fixes where the
        ' phone column starts, because each column starts from the right edge of the box before
        ' it.
        Me.tbox2_UnitClub.Width = UnitClubWidth
        AddHandler Me.tbox2_UnitClub.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler Me.tbox2_UnitClub.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler Me.tbox2_UnitClub.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        Me.pnl2_Unit.Controls.Add(Me.tbox2_UnitClub)
        Me.tbox2_UnitColor.Name = "UnitColor." & CStr(1)
        Me.tbox2_UnitColor.Font = Fnt8R
        Me.tbox2_UnitColor.Width = UnitColorWidth
        AddHandler Me.tbox2_UnitColor.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler Me.tbox2_UnitColor.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler Me.tbox2_UnitColor.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        Me.pnl2_Unit.Controls.Add(Me.tbox2_UnitColor)
        Me.tbox2_UnitPhone.Name = "UnitPhone." & CStr(1)
        Me.tbox2_UnitPhone.Font = Fnt8R
        Me.tbox2_UnitPhone.Width = UnitPhoneWidth
        AddHandler Me.tbox2_UnitPhone.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler Me.tbox2_UnitPhone.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler Me.tbox2_UnitPhone.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        Me.pnl2_Unit.Controls.Add(Me.tbox2_UnitPhone)
        Me.tbox2_UnitEmail.Name = "UnitEmail." & CStr(1)
        Me.tbox2_UnitEmail.Font = Fnt8R
        Me.tbox2_UnitEmail.Width = UnitEmailWidth
        AddHandler Me.tbox2_UnitEmail.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler Me.tbox2_UnitEmail.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler Me.tbox2_UnitEmail.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        Me.pnl2_Unit.Controls.Add(Me.tbox2_UnitEmail)

        ' PROPERTIES:[Location]
        Me.lbl2_UnitName.Location = New Point(5, 5)
        ' The team name caption and box get Y 5 here only so that the caption width can be used
        ' for the box X. Both Y values are replaced once the panel height is known.
        Me.tbox2_UnitName.Location = New Point(Me.lbl2_UnitName.Location.X + Me.lbl2_UnitName.Width + 10, 5)

        ' On screen the unit columns run Name, Colour, Club, Phone, Email, each 10 px right of the
        ' previous box. This differs from the order the controls were added in. Each caption sits
        ' at Y = 2 with its box directly under it.
        Me.lbl2_UnitColor.Location = New Point(Me.tbox2_UnitName.Location.X + Me.tbox2_UnitName.Width + 10, 2)
        ' Column spacing comes only from box widths. Each caption starts at the same X as its own
        ' box, so a caption longer than its box plus 10 px would run into the next caption.
        Me.tbox2_UnitColor.Location = New Point(Me.tbox2_UnitName.Location.X + Me.tbox2_UnitName.Width + 10, Me.lbl2_UnitColor.Location.Y + Me.lbl2_UnitColor.Height)
        ' Example: a team name caption width of 110 puts the name box at 5 + 110 + 10 = 125. The
        ' colour column then starts at 125 + 400 + 10 = 535 and the club column at 535 + 150 + 10
        ' = 695.
        Me.lbl2_UnitClub.Location = New Point(Me.tbox2_UnitColor.Location.X + Me.tbox2_UnitColor.Width + 10, 2)
        Me.tbox2_UnitClub.Location = New Point(Me.tbox2_UnitColor.Location.X + Me.tbox2_UnitColor.Width + 10, Me.lbl2_UnitClub.Location.Y + Me.lbl2_UnitClub.Height)
        ' Continuing the example, the phone column starts at 695 + 80 + 10 = 785.
        Me.lbl2_UnitPhone.Location = New Point(Me.tbox2_UnitClub.Location.X + Me.tbox2_UnitClub.Width + 10, 2)
        Me.tbox2_UnitPhone.Location = New Point(Me.tbox2_UnitClub.Location.X + Me.tbox2_UnitClub.Width + 10, Me.lbl2_UnitPhone.Location.Y + Me.lbl2_UnitPhone.Height)
        ' Continuing the example, the email column starts at 785 + 100 + 10 = 895.
        Me.lbl2_UnitEmail.Location = New Point(Me.tbox2_UnitPhone.Location.X + Me.tbox2_UnitPhone.Width + 10, 2)
        Me.tbox2_UnitEmail.Location = New Point(Me.tbox2_UnitPhone.Location.X + Me.tbox2_UnitPhone.Width + 10, Me.lbl2_UnitEmail.Location.Y + Me.lbl2_UnitEmail.Height)

        ' PROPERTIES:[Size of this objects]
        Me.pnl2_Unit.Width = Me.tbox2_UnitEmail.Location.X + Me.tbox2_UnitEmail.Width + 5
        ' The panel height covers the small caption at Y 2, its box beneath it and a 5 px margin.
        ' Example: a caption height of 16 and a box height of 20 put the box at Y 18, so the panel
        ' height is 18 + 20 + 5 = 43. The team name box is not part of this sum.
        Me.pnl2_Unit.Height = Me.tbox2_UnitEmail.Location.Y + Me.tbox2_UnitEmail.Height + 5
        ' The team name caption and box are moved only after the panel height is known, so both
        ' end 5 px above the panel's bottom edge, level with the bottom of the smaller boxes.
        ' Example: a panel height of 43 and a box height of 33 for the 20 pt box give Y = 43 - 33
        ' - 5 = 5, and the box bottom at 38 matches the email box bottom. Moving this step above
        ' the sizing lines would place them against the wrong height.
        Me.lbl2_UnitName.Location = New Point(Me.lbl2_UnitName.Location.X, Me.pnl2_Unit.Height - Me.lbl2_UnitName.Height - 5)
        ' The box X is computed again from the caption width, which has not changed, so only its Y
        ' moves. The caption must be moved first, because this line reads its new Location.
        Me.tbox2_UnitName.Location = New Point(Me.lbl2_UnitName.Location.X + Me.lbl2_UnitName.Width + 10, Me.pnl2_Unit.Height - Me.tbox2_UnitName.Height - 5)
        ' Built hidden; nothing in this method shows it.
        Me.pnl2_Unit.Visible = False
        '****************************************************************
        'Section:[Trainer]
        Me.pnl2_Trainer.BorderStyle = BorderStyle
        Me.pnl2_Trainer.BackColor = BorderColor
        ' The trainer panel is added before its children, as the unit panel is. Its position in
        ' the parent panel is also left to other code.
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_Trainer)

        ' PROPERTIES:[Label]
        Me.lbl2_Trainer.Font = Fnt13B
        ' Only the section caption uses the larger Fnt13B. The six column captions below use
        ' Fnt8B, so they set where the trainer boxes start.
        Me.lbl2_Trainer.Text = "Trainer:"
        Me.lbl2_Trainer.AutoSize = True
        Me.pnl2_Trainer.Controls.Add(Me.lbl2_Trainer)
        Me.lbl2_TrainerName.Font = Fnt8B
        Me.lbl2_TrainerName.Text = "Name:"
        Me.lbl2_TrainerName.AutoSize = True
        Me.pnl2_Trainer.Controls.Add(Me.lbl2_TrainerName)
        Me.lbl2_TrainerClub.Font = Fnt8B
        Me.lbl2_TrainerClub.Text = "Club:"
        Me.lbl2_TrainerClub.AutoSize = True
        Me.pnl2_Trainer.Controls.Add(Me.lbl2_TrainerClub)
        Me.lbl2_TrainerLicence.Font = Fnt8B
        Me.lbl2_TrainerLicence.Text = "Licence:"
        Me.lbl2_TrainerLicence.AutoSize = True
        Me.pnl2_Trainer.Controls.Add(Me.lbl2_TrainerLicence)
        Me.lbl2_TrainerAge.Font = Fnt8B
        Me.lbl2_TrainerAge.Text = "Age/Born:"
        Me.lbl2_TrainerAge.AutoSize = True
        Me.pnl2_Trainer.Controls.Add(Me.lbl2_TrainerAge)
        Me.lbl2_TrainerPhone.Font = Fnt8B
        Me.lbl2_TrainerPhone.Text = "Phone:"
        Me.lbl2_TrainerPhone.AutoSize = True
        Me.pnl2_Trainer.Controls.Add(Me.lbl2_TrainerPhone)
        Me.lbl2_TrainerEmail.Font = Fnt8B
        Me.lbl2_TrainerEmail.Text = "Email:"
        Me.lbl2_TrainerEmail.AutoSize = True
        Me.pnl2_Trainer.Controls.Add(Me.lbl2_TrainerEmail)

        ' PROPERTIES:[TextBox]
        Me.tbox2_TrainerName = New TextBox
        ' There is a single trainer row, so every trainer box Name ends in ".1". The per-row boxes
        ' further down use their row number instead.
        Me.tbox2_TrainerName.Name = "TrainerName." & CStr(1)
        Me.tbox2_TrainerName.Font = Fnt8R
        ' The trainer boxes are laid out left to right in the order they are created here: name,
        ' club, licence, age, phone, email.
        Me.tbox2_TrainerName.Width = TrainerNameWidth
        AddHandler Me.tbox2_TrainerName.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler Me.tbox2_TrainerName.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler Me.tbox2_TrainerName.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        Me.pnl2_Trainer.Controls.Add(Me.tbox2_TrainerName)
        Me.tbox2_TrainerClub = New TextBox
        Me.tbox2_TrainerClub.Name = "TrainerClub." & CStr(1)
        Me.tbox2_TrainerClub.Font = Fnt8R
        Me.tbox2_TrainerClub.Width = TrainerClubWidth
        AddHandler Me.tbox2_TrainerClub.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler Me.tbox2_TrainerClub.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler Me.tbox2_TrainerClub.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        Me.pnl2_Trainer.Controls.Add(Me.tbox2_TrainerClub)
        Me.tbox2_TrainerLicence = New TextBox
        Me.tbox2_TrainerLicence.Name = "TrainerLicence." & CStr(1)
        Me.tbox2_TrainerLicence.Font = Fnt8R
        Me.tbox2_TrainerLicence.Width = TrainerLicenceWidth
        AddHandler Me.tbox2_TrainerLicence.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler Me.tbox2_TrainerLicence.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler Me.tbox2_TrainerLicence.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        Me.pnl2_Trainer.Controls.Add(Me.tbox2_TrainerLicence)
        Me.tbox2_TrainerAge = New TextBox
        Me.tbox2_TrainerAge.Name = "TrainerAge." & CStr(1)
        Me.tbox2_TrainerAge.Font = Fnt8R
        Me.tbox2_TrainerAge.Width = TrainerAgeWidth
        AddHandler Me.tbox2_TrainerAge.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler Me.tbox2_TrainerAge.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler Me.tbox2_TrainerAge.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        Me.pnl2_Trainer.Controls.Add(Me.tbox2_TrainerAge)
        Me.tbox2_TrainerPhone = New TextBox
        Me.tbox2_TrainerPhone.Name = "TrainerPhone." & CStr(1)
        Me.tbox2_TrainerPhone.Font = Fnt8R
        Me.tbox2_TrainerPhone.Width = TrainerPhoneWidth
        AddHandler Me.tbox2_TrainerPhone.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler Me.tbox2_TrainerPhone.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler Me.tbox2_TrainerPhone.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        Me.pnl2_Trainer.Controls.Add(Me.tbox2_TrainerPhone)
        Me.tbox2_TrainerEmail = New TextBox
        Me.tbox2_TrainerEmail.Name = "TrainerEmail." & CStr(1)
        Me.tbox2_TrainerEmail.Font = Fnt8R
        Me.tbox2_TrainerEmail.Width = TrainerEmailWidth
        AddHandler Me.tbox2_TrainerEmail.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler Me.tbox2_TrainerEmail.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler Me.tbox2_TrainerEmail.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        Me.pnl2_Trainer.Controls.Add(Me.tbox2_TrainerEmail)

        ' PROPERTIES:[Location]
        Me.lbl2_Trainer.Location = New Point(5, 5)
        ' The first column starts 10 px right of the section caption. Each column caption sits at
        ' Y = 2 with its first box directly beneath it. The next column starts 10 px right of that
        ' box, so a width change shifts every column to its right.
        Me.lbl2_TrainerName.Location = New Point(Me.lbl2_Trainer.Location.X + Me.lbl2_Trainer.Width + 10, 2)
        ' Each trainer box takes its caption's X, so caption and box share a left edge. The unit
        ' section reaches the same X by computing it again from the previous box.
        Me.tbox2_TrainerName.Location = New Point(Me.lbl2_TrainerName.Location.X, Me.lbl2_TrainerName.Location.Y + Me.lbl2_TrainerName.Height)
        ' Example: a trainer caption width of 80 puts the name column at 5 + 80 + 10 = 95. The
        ' club column then starts at 95 + 150 + 10 = 255.
        Me.lbl2_TrainerClub.Location = New Point(Me.tbox2_TrainerName.Location.X + Me.tbox2_TrainerName.Width + 10, 2)
        Me.tbox2_TrainerClub.Location = New Point(Me.lbl2_TrainerClub.Location.X, Me.lbl2_TrainerClub.Location.Y + Me.lbl2_TrainerClub.Height)
        ' Continuing the example, the licence column starts at 255 + 80 + 10 = 345.
        Me.lbl2_TrainerLicence.Location = New Point(Me.tbox2_TrainerClub.Location.X + Me.tbox2_TrainerClub.Width + 10, 2)
        Me.tbox2_TrainerLicence.Location = New Point(Me.lbl2_TrainerLicence.Location.X, Me.lbl2_TrainerLicence.Location.Y + Me.lbl2_TrainerLicence.Height)
        ' Continuing the example, the age column starts at 345 + 80 + 10 = 435.
        Me.lbl2_TrainerAge.Location = New Point(Me.tbox2_TrainerLicence.Location.X + Me.tbox2_TrainerLicence.Width + 10, 2)
        Me.tbox2_TrainerAge.Location = New Point(Me.lbl2_TrainerAge.Location.X, Me.lbl2_TrainerAge.Location.Y + Me.lbl2_TrainerAge.Height)
        ' Continuing the example, the phone column starts at 435 + 100 + 10 = 545.
        Me.lbl2_TrainerPhone.Location = New Point(Me.tbox2_TrainerAge.Location.X + Me.tbox2_TrainerAge.Width + 10, 2)
        Me.tbox2_TrainerPhone.Location = New Point(Me.lbl2_TrainerPhone.Location.X, Me.lbl2_TrainerPhone.Location.Y + Me.lbl2_TrainerPhone.Height)
        ' Continuing the example, the email column starts at 545 + 100 + 10 = 655.
        Me.lbl2_TrainerEmail.Location = New Point(Me.tbox2_TrainerPhone.Location.X + Me.tbox2_TrainerPhone.Width + 10, 2)
        Me.tbox2_TrainerEmail.Location = New Point(Me.lbl2_TrainerEmail.Location.X, Me.lbl2_TrainerEmail.Location.Y + Me.lbl2_TrainerEmail.Height)

        ' PROPERTIES:[Size of this objects]
        Me.pnl2_Trainer.Width = Me.tbox2_TrainerEmail.Location.X + Me.tbox2_TrainerEmail.Width + 5
        ' All trainer boxes sit on the same row, so the email box's bottom plus 5 px is the bottom
        ' of the panel. With the numbers used for the unit panel this also gives 43.
        Me.pnl2_Trainer.Height = Me.tbox2_TrainerEmail.Location.Y + Me.tbox2_TrainerEmail.Height + 5
        ' The section caption is moved only after the boxes are placed, so its bottom lines up
        ' with the bottom of the first box. Example: a box at Y 18 with height 20 and a caption
        ' height of 26 give a caption Y of 12.
        Me.lbl2_Trainer.Location = New Point(Me.lbl2_Trainer.Location.X, Me.tbox2_TrainerName.Location.Y + Me.tbox2_TrainerName.Height - Me.lbl2_Trainer.Height)
        ' The trainer panel ends hidden, like the unit panel.
        Me.pnl2_Trainer.Visible = False
        '****************************************************************
        'Section:[Riders]
        Me.pnl2_Riders.BorderStyle = BorderStyle
        Me.pnl2_Riders.BackColor = BorderColor
        ' The rider panel is added to pnl_FormDataInfo before its column captions and per-row
        ' boxes are built.
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_Riders)
        ' PROPERTIES:[Label]
        Me.lbl2_Riders.Font = Fnt13B
        ' This is the section caption in Fnt13B. The eight column captions that follow use Fnt8B,
        ' and their shared height sets where rider row 1 starts.
        Me.lbl2_Riders.Text = "Riders:"
        Me.lbl2_Riders.AutoSize = True
        Me.pnl2_Riders.Controls.Add(Me.lbl2_Riders)
        Me.lbl2_RiderName.Font = Fnt8B
        Me.lbl2_RiderName.Text = "Name:"
        Me.lbl2_RiderName.AutoSize = True
        Me.pnl2_Riders.Controls.Add(Me.lbl2_RiderName)
        Me.lbl2_RiderClub.Font = Fnt8B
        Me.lbl2_RiderClub.Text = "Club:"
        Me.lbl2_RiderClub.AutoSize = True
        Me.pnl2_Riders.Controls.Add(Me.lbl2_RiderClub)
        Me.lbl2_RiderLicence.Font = Fnt8B
        Me.lbl2_RiderLicence.Text = "Licence:"
        Me.lbl2_RiderLicence.AutoSize = True
        Me.pnl2_Riders.Controls.Add(Me.lbl2_RiderLicence)
        Me.lbl2_RiderAge.Font = Fnt8B
        Me.lbl2_RiderAge.Text = "Age/Born:"
        Me.lbl2_RiderAge.AutoSize = True
        Me.pnl2_Riders.Controls.Add(Me.lbl2_RiderAge)
        Me.lbl2_RiderPhone.Font = Fnt8B
        Me.lbl2_RiderPhone.Text = "Phone:"
        Me.lbl2_RiderPhone.AutoSize = True
        Me.pnl2_Riders.Controls.Add(Me.lbl2_RiderPhone)
        Me.lbl2_RiderEmail.Font = Fnt8B
        Me.lbl2_RiderEmail.Text = "Email:"
        Me.lbl2_RiderEmail.AutoSize = True
        Me.pnl2_Riders.Controls.Add(Me.lbl2_RiderEmail)
        Me.lbl2_RiderHeight.Font = Fnt8B
        Me.lbl2_RiderHeight.Text = "Height:"
        Me.lbl2_RiderHeight.AutoSize = True
        Me.pnl2_Riders.Controls.Add(Me.lbl2_RiderHeight)
        Me.lbl2_RiderWeight.Font = Fnt8B
        Me.lbl2_RiderWeight.Text = "Weight:"
        Me.lbl2_RiderWeight.AutoSize = True
        Me.pnl2_Riders.Controls.Add(Me.lbl2_RiderWeight)

        ' PROPERTIES:[TextBox]
        For IDX = 1 To Comp.NumRidersInUnit
            Me.tbox2_RiderName(IDX) = New TextBox
            ' The row number becomes the Name suffix. Row 3's name box, for example, is named
            ' "RiderName.3", and its club box in the same row is "RiderClub.3".
            Me.tbox2_RiderName(IDX).Name = "RiderName." & CStr(IDX)
            Me.tbox2_RiderName(IDX).Font = Fnt8R
            Me.tbox2_RiderName(IDX).Width = RiderNameWidth
            AddHandler Me.tbox2_RiderName(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_RiderName(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_RiderName(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            ' Every rider box goes into pnl2_Riders, so all rider rows are hidden and moved
            ' together with that one panel.
            Me.pnl2_Riders.Controls.Add(Me.tbox2_RiderName(IDX))
            Me.tbox2_RiderClub(IDX) = New TextBox
            Me.tbox2_RiderClub(IDX).Name = "RiderClub." & CStr(IDX)
            Me.tbox2_RiderClub(IDX).Font = Fnt8R
            Me.tbox2_RiderClub(IDX).Width = RiderClubWidth
            AddHandler Me.tbox2_RiderClub(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_RiderClub(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_RiderClub(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Riders.Controls.Add(Me.tbox2_RiderClub(IDX))
            Me.tbox2_RiderLicence(IDX) = New TextBox
            Me.tbox2_RiderLicence(IDX).Name = "RiderLicence." & CStr(IDX)
            Me.tbox2_RiderLicence(IDX).Font = Fnt8R
            Me.tbox2_RiderLicence(IDX).Width = RiderLicenceWidth
            AddHandler Me.tbox2_RiderLicence(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_RiderLicence(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_RiderLicence(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Riders.Controls.Add(Me.tbox2_RiderLicence(IDX))
            Me.tbox2_RiderAge(IDX) = New TextBox
            Me.tbox2_RiderAge(IDX).Name = "RiderAge." & CStr(IDX)
            Me.tbox2_RiderAge(IDX).Font = Fnt8R
            Me.tbox2_RiderAge(IDX).Width = RiderAgeWidth
            AddHandler Me.tbox2_RiderAge(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_RiderAge(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_RiderAge(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Riders.Controls.Add(Me.tbox2_RiderAge(IDX))
            Me.tbox2_RiderPhone(IDX) = New TextBox
            Me.tbox2_RiderPhone(IDX).Name = "RiderPhone." & CStr(IDX)
            Me.tbox2_RiderPhone(IDX).Font = Fnt8R
            Me.tbox2_RiderPhone(IDX).Width = RiderPhoneWidth
            AddHandler Me.tbox2_RiderPhone(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_RiderPhone(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_RiderPhone(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Riders.Controls.Add(Me.tbox2_RiderPhone(IDX))
            Me.tbox2_RiderEmail(IDX) = New TextBox
            Me.tbox2_RiderEmail(IDX).Name = "RiderEmail." & CStr(IDX)
            Me.tbox2_RiderEmail(IDX).Font = Fnt8R
            Me.tbox2_RiderEmail(IDX).Width = RiderEmailWidth
            AddHandler Me.tbox2_RiderEmail(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_RiderEmail(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_RiderEmail(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Riders.Controls.Add(Me.tbox2_RiderEmail(IDX))
            Me.tbox2_RiderHeight(IDX) = New TextBox
            Me.tbox2_RiderHeight(IDX).Name = "RiderHeight." & CStr(IDX)
            Me.tbox2_RiderHeight(IDX).Font = Fnt8R
            Me.tbox2_RiderHeight(IDX).Width = RiderHeightWidth
            AddHandler Me.tbox2_RiderHeight(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_RiderHeight(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_RiderHeight(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Riders.Controls.Add(Me.tbox2_RiderHeight(IDX))
            Me.tbox2_RiderWeight(IDX) = New TextBox
            Me.tbox2_RiderWeight(IDX).Name = "RiderWeight." & CStr(IDX)
            Me.tbox2_RiderWeight(IDX).Font = Fnt8R
            Me.tbox2_RiderWeight(IDX).Width = RiderWeightWidth
            AddHandler Me.tbox2_RiderWeight(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_RiderWeight(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_RiderWeight(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Riders.Controls.Add(Me.tbox2_RiderWeight(IDX))
        Next IDX

        ' PROPERTIES:[Location]
        Me.lbl2_Riders.Location = New Point(5, 5)
        ' The rider columns start 10 px right of the section caption, following the same rule as
        ' the trainer columns.
        Me.lbl2_RiderName.Location = New Point(Me.lbl2_Riders.Location.X + Me.lbl2_Riders.Width + 10, 2)
        ' Row 1 sits under the caption, and each later row is 5 px below the one before. Example:
        ' row 1 at Y 18 with box height 20 puts row 2 at 43, row 3 at 68 and row 5 at 118.
        Me.tbox2_RiderName(1).Location = New Point(Me.lbl2_RiderName.Location.X, Me.lbl2_RiderName.Location.Y + Me.lbl2_RiderName.Height)
        ' Only the name column is placed by a loop over Comp.NumRidersInUnit. The other rider
        ' columns are placed row by row by fixed index, and for a count of 1 this loop runs no
        ' times.
        For IDX = 2 To Comp.NumRidersInUnit
            ' Each row's Y reads the row above it, using both its Location and its Height. The
            ' rows must therefore be placed in rising order, or a row would be placed against a Y
            ' that is not yet set.
            Me.tbox2_RiderName(IDX).Location = New Point(Me.lbl2_RiderName.Location.X, Me.tbox2_RiderName(IDX - 1).Location.Y + Me.tbox2_RiderName(IDX - 1).Height + 5)
        Next IDX
        ' Columns advance from the row 1 box alone. Every box in a column shares one X and one
        ' width, so row 1 stands for the whole column.
        Me.lbl2_RiderClub.Location = New Point(Me.tbox2_RiderName(1).Location.X + Me.tbox2_RiderName(1).Width + 10, 2)
        Me.tbox2_RiderClub(1).Location = New Point(Me.lbl2_RiderClub.Location.X, Me.lbl2_RiderClub.Location.Y + Me.lbl2_RiderClub.Height)

        ' Rows 2 to 5 of this and the following rider columns are placed by fixed index. Indices 1
        ' to 5 must therefore each hold a text box created by the loop above.
        Me.tbox2_RiderClub(2).Location = New Point(Me.lbl2_RiderClub.Location.X, Me.tbox2_RiderClub(1).Location.Y + Me.tbox2_RiderClub(1).Height + 5)
        Me.tbox2_RiderClub(3).Location = New Point(Me.lbl2_RiderClub.Location.X, Me.tbox2_RiderClub(2).Location.Y + Me.tbox2_RiderClub(2).Height + 5)
        Me.tbox2_RiderClub(4).Location = New Point(Me.lbl2_RiderClub.Location.X, Me.tbox2_RiderClub(3).Location.Y + Me.tbox2_RiderClub(3).Height + 5)
        Me.tbox2_RiderClub(5).Location = New Point(Me.lbl2_RiderClub.Location.X, Me.tbox2_RiderClub(4).Location.Y + Me.tbox2_RiderClub(4).Height + 5)
        ' Example: a rider caption width of 75 puts the name column at 90 and the club column at
        ' 90 + 150 + 10 = 250, so the licence column starts at 250 + 80 + 10 = 340.
        Me.lbl2_RiderLicence.Location = New Point(Me.tbox2_RiderClub(1).Location.X + Me.tbox2_RiderClub(1).Width + 10, 2)
        Me.tbox2_RiderLicence(1).Location = New Point(Me.lbl2_RiderLicence.Location.X, Me.lbl2_RiderLicence.Location.Y + Me.lbl2_RiderLicence.Height)
        Me.tbox2_RiderLicence(2).Location = New Point(Me.lbl2_RiderLicence.Location.X, Me.tbox2_RiderLicence(1).Location.Y + Me.tbox2_RiderLicence(1).Height + 5)
        Me.tbox2_RiderLicence(3).Location = New Point(Me.lbl2_RiderLicence.Location.X, Me.tbox2_RiderLicence(2).Location.Y + Me.tbox2_RiderLicence(2).Height + 5)
        Me.tbox2_RiderLicence(4).Location = New Point(Me.lbl2_RiderLicence.Location.X, Me.tbox2_RiderLicence(3).Location.Y + Me.tbox2_RiderLicence(3).Height + 5)
        Me.tbox2_RiderLicence(5).Location = New Point(Me.lbl2_RiderLicence.Location.X, Me.tbox2_RiderLicence(4).Location.Y + Me.tbox2_RiderLicence(4).Height + 5)
        ' Continuing the example, the age column starts at 340 + 80 + 10 = 430.
        Me.lbl2_RiderAge.Location = New Point(Me.tbox2_RiderLicence(1).Location.X + Me.tbox2_RiderLicence(1).Width + 10, 2)
        Me.tbox2_RiderAge(1).Location = New Point(Me.lbl2_RiderAge.Location.X, Me.lbl2_RiderAge.Location.Y + Me.lbl2_RiderAge.Height)
        Me.tbox2_RiderAge(2).Location = New Point(Me.lbl2_RiderAge.Location.X, Me.tbox2_RiderAge(1).Location.Y + Me.tbox2_RiderAge(1).Height + 5)
        Me.tbox2_RiderAge(3).Location = New Point(Me.lbl2_RiderAge.Location.X, Me.tbox2_RiderAge(2).Location.Y + Me.tbox2_RiderAge(2).Height + 5)
        Me.tbox2_RiderAge(4).Location = New Point(Me.lbl2_RiderAge.Location.X, Me.tbox2_RiderAge(3).Location.Y + Me.tbox2_RiderAge(3).Height + 5)
        Me.tbox2_RiderAge(5).Location = New Point(Me.lbl2_RiderAge.Location.X, Me.tbox2_RiderAge(4).Location.Y + Me.tbox2_RiderAge(4).Height + 5)
        ' Continuing the example, the phone column starts at 430 + 100 + 10 = 540.
        Me.lbl2_RiderPhone.Location = New Point(Me.tbox2_RiderAge(1).Location.X + Me.tbox2_RiderAge(1).Width + 10, 2)
        Me.tbox2_RiderPhone(1).Location = New Point(Me.lbl2_RiderPhone.Location.X, Me.lbl2_RiderPhone.Location.Y + Me.lbl2_RiderPhone.Height)
        Me.tbox2_RiderPhone(2).Location = New Point(Me.lbl2_RiderPhone.Location.X, Me.tbox2_RiderPhone(1).Location.Y + Me.tbox2_RiderPhone(1).Height + 5)
        Me.tbox2_RiderPhone(3).Location = New Point(Me.lbl2_RiderPhone.Location.X, Me.tbox2_RiderPhone(2).Location.Y + Me.tbox2_RiderPhone(2).Height + 5)
        Me.tbox2_RiderPhone(4).Location = New Point(Me.lbl2_RiderPhone.Location.X, Me.tbox2_RiderPhone(3).Location.Y + Me.tbox2_RiderPhone(3).Height + 5)
        Me.tbox2_RiderPhone(5).Location = New Point(Me.lbl2_RiderPhone.Location.X, Me.tbox2_RiderPhone(4).Location.Y + Me.tbox2_RiderPhone(4).Height + 5)
        ' Continuing the example, the email column starts at 540 + 100 + 10 = 650.
        Me.lbl2_RiderEmail.Location = New Point(Me.tbox2_RiderPhone(1).Location.X + Me.tbox2_RiderPhone(1).Width + 10, 2)
        Me.tbox2_RiderEmail(1).Location = New Point(Me.lbl2_RiderEmail.Location.X, Me.lbl2_RiderEmail.Location.Y + Me.lbl2_RiderEmail.Height)
        Me.tbox2_RiderEmail(2).Location = New Point(Me.lbl2_RiderEmail.Location.X, Me.tbox2_RiderEmail(1).Location.Y + Me.tbox2_RiderEmail(1).Height + 5)
        Me.tbox2_RiderEmail(3).Location = New Point(Me.lbl2_RiderEmail.Location.X, Me.tbox2_RiderEmail(2).Location.Y + Me.tbox2_RiderEmail(2).Height + 5)
        Me.tbox2_RiderEmail(4).Location = New Point(Me.lbl2_RiderEmail.Location.X, Me.tbox2_RiderEmail(3).Location.Y + Me.tbox2_RiderEmail(3).Height + 5)
        Me.tbox2_RiderEmail(5).Location = New Point(Me.lbl2_RiderEmail.Location.X, Me.tbox2_RiderEmail(4).Location.Y + Me.tbox2_RiderEmail(4).Height + 5)
        ' Continuing the example, the height column starts at 650 + 200 + 10 = 860.
        Me.lbl2_RiderHeight.Location = New Point(Me.tbox2_RiderEmail(1).Location.X + Me.tbox2_RiderEmail(1).Width + 10, 2)
        Me.tbox2_RiderHeight(1).Location = New Point(Me.lbl2_RiderHeight.Location.X, Me.lbl2_RiderHeight.Location.Y + Me.lbl2_RiderHeight.Height)
        Me.tbox2_RiderHeight(2).Location = New Point(Me.lbl2_RiderHeight.Location.X, Me.tbox2_RiderHeight(1).Location.Y + Me.tbox2_RiderHeight(1).Height + 5)
        Me.tbox2_RiderHeight(3).Location = New Point(Me.lbl2_RiderHeight.Location.X, Me.tbox2_RiderHeight(2).Location.Y + Me.tbox2_RiderHeight(2).Height + 5)
        Me.tbox2_RiderHeight(4).Location = New Point(Me.lbl2_RiderHeight.Location.X, Me.tbox2_RiderHeight(3).Location.Y + Me.tbox2_RiderHeight(3).Height + 5)
        Me.tbox2_RiderHeight(5).Location = New Point(Me.lbl2_RiderHeight.Location.X, Me.tbox2_RiderHeight(4).Location.Y + Me.tbox2_RiderHeight(4).Height + 5)
        ' Continuing the example, the weight column starts at 860 + 60 + 10 = 930.
        Me.lbl2_RiderWeight.Location = New Point(Me.tbox2_RiderHeight(1).Location.X + Me.tbox2_RiderHeight(1).Width + 10, 2)
        Me.tbox2_RiderWeight(1).Location = New Point(Me.lbl2_RiderWeight.Location.X, Me.lbl2_RiderWeight.Location.Y + Me.lbl2_RiderWeight.Height)
        Me.tbox2_RiderWeight(2).Location = New Point(Me.lbl2_RiderWeight.Location.X, Me.tbox2_RiderWeight(1).Location.Y + Me.tbox2_RiderWeight(1).Height + 5)
        Me.tbox2_RiderWeight(3).Location = New Point(Me.lbl2_RiderWeight.Location.X, Me.tbox2_RiderWeight(2).Location.Y + Me.tbox2_RiderWeight(2).Height + 5)
        Me.tbox2_RiderWeight(4).Location = New Point(Me.lbl2_RiderWeight.Location.X, Me.tbox2_RiderWeight(3).Location.Y + Me.tbox2_RiderWeight(3).Height + 5)
        Me.tbox2_RiderWeight(5).Location = New Point(Me.lbl2_RiderWeight.Location.X, Me.tbox2_RiderWeight(4).Location.Y + Me.tbox2_RiderWeight(4).Height + 5)

        ' PROPERTIES:[Size of this objects]
        Me.pnl2_Riders.Width = Me.tbox2_RiderWeight(1).Location.X + Me.tbox2_RiderWeight(1).Width + 5
        ' The height ends 5 px below row 5 of the weight column. Example: row 5 at Y 118 with a
        ' height of 20 gives 118 + 20 + 5 = 143.
        Me.pnl2_Riders.Height = Me.tbox2_RiderWeight(5).Location.Y + Me.tbox2_RiderWeight(5).Height + 5
        ' The caption is moved so that its bottom lines up with the bottom of row 1. Example: row
        ' 1 ending at 38 and a caption height of 26 give a caption Y of 12.
        Me.lbl2_Riders.Location = New Point(Me.lbl2_Riders.Location.X, Me.tbox2_RiderName(1).Location.Y + Me.tbox2_RiderName(1).Height - Me.lbl2_Riders.Height)
        ' The rider panel ends hidden, like the sections above.
        Me.pnl2_Riders.Visible = False
        '****************************************************************
        'Section:[Ponies]
        Me.pnl2_Ponies.BorderStyle = BorderStyle
        Me.pnl2_Ponies.BackColor = BorderColor
        ' The pony panel is built the same way as the rider panel, with four columns instead of
        ' eight.
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_Ponies)
        ' PROPERTIES:[Label]
        Me.lbl2_Ponies.Font = Fnt13B
        Me.lbl2_Ponies.Text = "Ponies:"
        Me.lbl2_Ponies.AutoSize = True
        Me.pnl2_Ponies.Controls.Add(Me.lbl2_Ponies)
        Me.lbl2_PonyName.Font = Fnt8B
        Me.lbl2_PonyName.Text = "Name:"
        Me.lbl2_PonyName.AutoSize = True
        Me.pnl2_Ponies.Controls.Add(Me.lbl2_PonyName)
        Me.lbl2_PonyLicence.Font = Fnt8B
        Me.lbl2_PonyLicence.Text = "Licence:"
        Me.lbl2_PonyLicence.AutoSize = True
        Me.pnl2_Ponies.Controls.Add(Me.lbl2_PonyLicence)
        Me.lbl2_PonyAge.Font = Fnt8B
        Me.lbl2_PonyAge.Text = "Age/Born:"
        Me.lbl2_PonyAge.AutoSize = True
        Me.pnl2_Ponies.Controls.Add(Me.lbl2_PonyAge)
        Me.lbl2_PonyHeight.Font = Fnt8B
        Me.lbl2_PonyHeight.Text = "Height:"
        Me.lbl2_PonyHeight.AutoSize = True
        Me.pnl2_Ponies.Controls.Add(Me.lbl2_PonyHeight)
        ' PROPERTIES:[TextBox]
        For IDX = 1 To Comp.NumRidersInUnit
            Me.tbox2_PonyName(IDX) = New TextBox
            Me.tbox2_PonyName(IDX).Name = "PonyName." & CStr(IDX)
            Me.tbox2_PonyName(IDX).Font = Fnt8R
            Me.tbox2_PonyName(IDX).Width = RiderNameWidth
            AddHandler Me.tbox2_PonyName(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_PonyName(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_PonyName(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Ponies.Controls.Add(Me.tbox2_PonyName(IDX))
            Me.tbox2_PonyLicence(IDX) = New TextBox
            Me.tbox2_PonyLicence(IDX).Name = "PonyLicence." & CStr(IDX)
            Me.tbox2_PonyLicence(IDX).Font = Fnt8R
            ' The pony licence box takes its width from RiderLicenceWidth, so the rider and pony
            ' licence columns stay the same width.
            Me.tbox2_PonyLicence(IDX).Width = RiderLicenceWidth
            AddHandler Me.tbox2_PonyLicence(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_PonyLicence(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_PonyLicence(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Ponies.Controls.Add(Me.tbox2_PonyLicence(IDX))
            Me.tbox2_PonyAge(IDX) = New TextBox
            Me.tbox2_PonyAge(IDX).Name = "PonyAge." & CStr(IDX)
            Me.tbox2_PonyAge(IDX).Font = Fnt8R
            Me.tbox2_PonyAge(IDX).Width = TrainerAgeWidth
            AddHandler Me.tbox2_PonyAge(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_PonyAge(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_PonyAge(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Ponies.Controls.Add(Me.tbox2_PonyAge(IDX))
            Me.tbox2_PonyHeight(IDX) = New TextBox
            Me.tbox2_PonyHeight(IDX).Name = "PonyHeight." & CStr(IDX)
            Me.tbox2_PonyHeight(IDX).Font = Fnt8R
            Me.tbox2_PonyHeight(IDX).Width = RiderHeightWidth
            AddHandler Me.tbox2_PonyHeight(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_PonyHeight(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_PonyHeight(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Ponies.Controls.Add(Me.tbox2_PonyHeight(IDX))
        Next IDX
        ' PROPERTIES:[Location]
        Me.lbl2_Ponies.Location = New Point(5, 5)
        ' Example: a pony caption width of 78 puts the name column at 5 + 78 + 10 = 93.
        Me.lbl2_PonyName.Location = New Point(Me.lbl2_Ponies.Location.X + Me.lbl2_Ponies.Width + 10, 2)
        Me.tbox2_PonyName(1).Location = New Point(Me.lbl2_PonyName.Location.X, Me.lbl2_PonyName.Location.Y + Me.lbl2_PonyName.Height)
        ' Rows 2 to 5 are placed by fixed index, as in the rider columns, so each of those indices
        ' must hold a box from the loop above.
        Me.tbox2_PonyName(2).Location = New Point(Me.lbl2_PonyName.Location.X, Me.tbox2_PonyName(1).Location.Y + Me.tbox2_PonyName(1).Height + 5)
        Me.tbox2_PonyName(3).Location = New Point(Me.lbl2_PonyName.Location.X, Me.tbox2_PonyName(2).Location.Y + Me.tbox2_PonyName(2).Height + 5)
        Me.tbox2_PonyName(4).Location = New Point(Me.lbl2_PonyName.Location.X, Me.tbox2_PonyName(3).Location.Y + Me.tbox2_PonyName(3).Height + 5)
        Me.tbox2_PonyName(5).Location = New Point(Me.lbl2_PonyName.Location.X, Me.tbox2_PonyName(4).Location.Y + Me.tbox2_PonyName(4).Height + 5)

        ' Continuing the example, the licence column starts at 93 + 150 + 10 = 253.
        Me.lbl2_PonyLicence.Location = New Point(Me.tbox2_PonyName(1).Location.X + Me.tbox2_PonyName(1).Width + 10, 2)
        Me.tbox2_PonyLicence(1).Location = New Point(Me.lbl2_PonyLicence.Location.X, Me.lbl2_PonyLicence.Location.Y + Me.lbl2_PonyLicence.Height)
        Me.tbox2_PonyLicence(2).Location = New Point(Me.lbl2_PonyLicence.Location.X, Me.tbox2_PonyLicence(1).Location.Y + Me.tbox2_PonyLicence(1).Height + 5)
        Me.tbox2_PonyLicence(3).Location = New Point(Me.lbl2_PonyLicence.Location.X, Me.tbox2_PonyLicence(2).Location.Y + Me.tbox2_PonyLicence(2).Height + 5)
        Me.tbox2_PonyLicence(4).Location = New Point(Me.lbl2_PonyLicence.Location.X, Me.tbox2_PonyLicence(3).Location.Y + Me.tbox2_PonyLicence(3).Height + 5)
        Me.tbox2_PonyLicence(5).Location = New Point(Me.lbl2_PonyLicence.Location.X, Me.tbox2_PonyLicence(4).Location.Y + Me.tbox2_PonyLicence(4).Height + 5)

        ' Continuing the example, the age column starts at 253 + 80 + 10 = 343.
        Me.lbl2_PonyAge.Location = New Point(Me.tbox2_PonyLicence(1).Location.X + Me.tbox2_PonyLicence(1).Width + 10, 2)
        Me.tbox2_PonyAge(1).Location = New Point(Me.lbl2_PonyAge.Location.X, Me.lbl2_PonyAge.Location.Y + Me.lbl2_PonyAge.Height)
        Me.tbox2_PonyAge(2).Location = New Point(Me.lbl2_PonyAge.Location.X, Me.tbox2_PonyAge(1).Location.Y + Me.tbox2_PonyAge(1).Height + 5)
        Me.tbox2_PonyAge(3).Location = New Point(Me.lbl2_PonyAge.Location.X, Me.tbox2_PonyAge(2).Location.Y + Me.tbox2_PonyAge(2).Height + 5)
        Me.tbox2_PonyAge(4).Location = New Point(Me.lbl2_PonyAge.Location.X, Me.tbox2_PonyAge(3).Location.Y + Me.tbox2_PonyAge(3).Height + 5)
        Me.tbox2_PonyAge(5).Location = New Point(Me.lbl2_PonyAge.Location.X, Me.tbox2_PonyAge(4).Location.Y + Me.tbox2_PonyAge(4).Height + 5)
        ' Continuing the example, the height column starts at 343 + 100 + 10 = 453.
        Me.lbl2_PonyHeight.Location = New Point(Me.tbox2_PonyAge(1).Location.X + Me.tbox2_PonyAge(1).Width + 10, 2)
        Me.tbox2_PonyHeight(1).Location = New Point(Me.lbl2_PonyHeight.Location.X, Me.lbl2_PonyHeight.Location.Y + Me.lbl2_PonyHeight.Height)
        Me.tbox2_PonyHeight(2).Location = New Point(Me.lbl2_PonyHeight.Location.X, Me.tbox2_PonyHeight(1).Location.Y + Me.tbox2_PonyHeight(1).Height + 5)
        Me.tbox2_PonyHeight(3).Location = New Point(Me.lbl2_PonyHeight.Location.X, Me.tbox2_PonyHeight(2).Location.Y + Me.tbox2_PonyHeight(2).Height + 5)
        Me.tbox2_PonyHeight(4).Location = New Point(Me.lbl2_PonyHeight.Location.X, Me.tbox2_PonyHeight(3).Location.Y + Me.tbox2_PonyHeight(3).Height + 5)
        Me.tbox2_PonyHeight(5).Location = New Point(Me.lbl2_PonyHeight.Location.X, Me.tbox2_PonyHeight(4).Location.Y + Me.tbox2_PonyHeight(4).Height + 5)

        ' PROPERTIES:[Size of this objects]
        Me.pnl2_Ponies.Width = Me.tbox2_PonyHeight(1).Location.X + Me.tbox2_PonyHeight(1).Width + 5
        ' As in the rider panel, the height ends 5 px below row 5, which gives 143 with the same
        ' box heights.
        Me.pnl2_Ponies.Height = Me.tbox2_PonyHeight(5).Location.Y + Me.tbox2_PonyHeight(5).Height + 5
        ' The pony caption lines up with the bottom of row 1, as the rider caption does.
        Me.lbl2_Ponies.Location = New Point(Me.lbl2_Ponies.Location.X, Me.tbox2_PonyName(1).Location.Y + Me.tbox2_PonyName(1).Height - Me.lbl2_Ponies.Height)
        ' The pony panel ends hidden.
        Me.pnl2_Ponies.Visible = False
        '****************************************************************

        'Section:[Guardians]
        Me.pnl2_Parents.BorderStyle = BorderStyle
        Me.pnl2_Parents.BackColor = BorderColor
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_Parents)
        ' PROPERTIES:[Label]
        Me.lbl2_Parents.Font = Fnt13B
        ' vbCrLf splits this caption over two lines, so its AutoSize height is about twice that of
        ' a one-line caption. That is why its Y is later taken from row 2 rather than row 1.
        Me.lbl2_Parents.Text = "Parents" & vbCrLf & "Guardians:"
        Me.lbl2_Parents.AutoSize = True
        Me.pnl2_Parents.Controls.Add(Me.lbl2_Parents)
        Me.lbl2_ParentName.Font = Fnt8B
        Me.lbl2_ParentName.Text = "Name:"
        Me.lbl2_ParentName.AutoSize = True
        Me.pnl2_Parents.Controls.Add(Me.lbl2_ParentName)
        Me.lbl2_ParentPhone.Font = Fnt8B
        Me.lbl2_ParentPhone.Text = "Phone:"
        Me.lbl2_ParentPhone.AutoSize = True
        Me.pnl2_Parents.Controls.Add(Me.lbl2_ParentPhone)
        Me.lbl2_ParentEmail.Font = Fnt8B
        Me.lbl2_ParentEmail.Text = "Email:"
        Me.lbl2_ParentEmail.AutoSize = True
        Me.pnl2_Parents.Controls.Add(Me.lbl2_ParentEmail)
        ' PROPERTIES:[TextBox]
        For IDX = 1 To Comp.NumRidersInUnit
            Me.tbox2_ParentName(IDX) = New TextBox
            ' The Name prefix is "Guardian", while the fields and panel use "Parent".
            Me.tbox2_ParentName(IDX).Name = "GuardianName." & CStr(IDX)
            Me.tbox2_ParentName(IDX).Font = Fnt8R
            Me.tbox2_ParentName(IDX).Width = RiderNameWidth
            AddHandler Me.tbox2_ParentName(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_ParentName(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_ParentName(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Parents.Controls.Add(Me.tbox2_ParentName(IDX))
            Me.tbox2_ParentPhone(IDX) = New TextBox
            Me.tbox2_ParentPhone(IDX).Name = "GuardianPhone." & CStr(IDX)
            Me.tbox2_ParentPhone(IDX).Font = Fnt8R
            ' The guardian phone box takes the trainer phone width, and the email box below takes
            ' the rider email width.
            Me.tbox2_ParentPhone(IDX).Width = TrainerPhoneWidth
            AddHandler Me.tbox2_ParentPhone(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_ParentPhone(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_ParentPhone(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Parents.Controls.Add(Me.tbox2_ParentPhone(IDX))
            Me.tbox2_ParentEmail(IDX) = New TextBox
            Me.tbox2_ParentEmail(IDX).Name = "GuardianEmail." & CStr(IDX)
            Me.tbox2_ParentEmail(IDX).Font = Fnt8R
            Me.tbox2_ParentEmail(IDX).Width = RiderEmailWidth
            AddHandler Me.tbox2_ParentEmail(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_ParentEmail(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_ParentEmail(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Parents.Controls.Add(Me.tbox2_ParentEmail(IDX))
        Next IDX
        ' PROPERTIES:[Location]
        Me.lbl2_Parents.Location = New Point(5, 5)
        ' With AutoSize, the two-line caption is as wide as its longer line, and the name column
        ' starts 10 px beyond that width.
        Me.lbl2_ParentName.Location = New Point(Me.lbl2_Parents.Location.X + Me.lbl2_Parents.Width + 10, 2)
        Me.tbox2_ParentName(1).Location = New Point(Me.lbl2_ParentName.Location.X, Me.lbl2_ParentName.Location.Y + Me.lbl2_ParentName.Height)

        ' Rows 2 to 5 are placed by fixed index, so each must hold a box from the loop above.
        Me.tbox2_ParentName(2).Location = New Point(Me.lbl2_ParentName.Location.X, Me.tbox2_ParentName(1).Location.Y + Me.tbox2_ParentName(1).Height + 5)
        Me.tbox2_ParentName(3).Location = New Point(Me.lbl2_ParentName.Location.X, Me.tbox2_ParentName(2).Location.Y + Me.tbox2_ParentName(2).Height + 5)
        Me.tbox2_ParentName(4).Location = New Point(Me.lbl2_ParentName.Location.X, Me.tbox2_ParentName(3).Location.Y + Me.tbox2_ParentName(3).Height + 5)
        Me.tbox2_ParentName(5).Location = New Point(Me.lbl2_ParentName.Location.X, Me.tbox2_ParentName(4).Location.Y + Me.tbox2_ParentName(4).Height + 5)

        ' The phone column follows the name column, with the same 10 px gap as in the other
        ' sections.
        Me.lbl2_ParentPhone.Location = New Point(Me.tbox2_ParentName(1).Location.X + Me.tbox2_ParentName(1).Width + 10, 2)
        Me.tbox2_ParentPhone(1).Location = New Point(Me.lbl2_ParentPhone.Location.X, Me.lbl2_ParentPhone.Location.Y + Me.lbl2_ParentPhone.Height)
        Me.tbox2_ParentPhone(2).Location = New Point(Me.lbl2_ParentPhone.Location.X, Me.tbox2_ParentPhone(1).Location.Y + Me.tbox2_ParentPhone(1).Height + 5)
        Me.tbox2_ParentPhone(3).Location = New Point(Me.lbl2_ParentPhone.Location.X, Me.tbox2_ParentPhone(2).Location.Y + Me.tbox2_ParentPhone(2).Height + 5)
        Me.tbox2_ParentPhone(4).Location = New Point(Me.lbl2_ParentPhone.Location.X, Me.tbox2_ParentPhone(3).Location.Y + Me.tbox2_ParentPhone(3).Height + 5)
        Me.tbox2_ParentPhone(5).Location = New Point(Me.lbl2_ParentPhone.Location.X, Me.tbox2_ParentPhone(4).Location.Y + Me.tbox2_ParentPhone(4).Height + 5)
        ' The email column is the last guardian column, so it also sets the panel width below.
        Me.lbl2_ParentEmail.Location = New Point(Me.tbox2_ParentPhone(1).Location.X + Me.tbox2_ParentPhone(1).Width + 10, 2)
        Me.tbox2_ParentEmail(1).Location = New Point(Me.lbl2_ParentEmail.Location.X, Me.lbl2_ParentEmail.Location.Y + Me.lbl2_ParentEmail.Height)
        Me.tbox2_ParentEmail(2).Location = New Point(Me.lbl2_ParentEmail.Location.X, Me.tbox2_ParentEmail(1).Location.Y + Me.tbox2_ParentEmail(1).Height + 5)
        Me.tbox2_ParentEmail(3).Location = New Point(Me.lbl2_ParentEmail.Location.X, Me.tbox2_ParentEmail(2).Location.Y + Me.tbox2_ParentEmail(2).Height + 5)
        Me.tbox2_ParentEmail(4).Location = New Point(Me.lbl2_ParentEmail.Location.X, Me.tbox2_ParentEmail(3).Location.Y + Me.tbox2_ParentEmail(3).Height + 5)
        Me.tbox2_ParentEmail(5).Location = New Point(Me.lbl2_ParentEmail.Location.X, Me.tbox2_ParentEmail(4).Location.Y + Me.tbox2_ParentEmail(4).Height + 5)

        ' PROPERTIES:[Size of this objects]
        Me.pnl2_Parents.Width = Me.tbox2_ParentEmail(1).Location.X + Me.tbox2_ParentEmail(1).Width + 5
        ' The height ends 5 px below row 5, as in the rider and pony panels.
        Me.pnl2_Parents.Height = Me.tbox2_ParentEmail(5).Location.Y + Me.tbox2_ParentEmail(5).Height + 5
        ' This two-line caption has its bottom lined up with row 2, not row 1 as in the other
        ' sections, so its top stays inside the panel. Example: with row 2 at Y 43 and height 20
        ' its bottom is at 63, and a caption height of 52 gives Y = 11. Lined up with row 1, whose
        ' bottom is at 38, the same caption would start at -14 and be cut off at the top of the
        ' panel.
        Me.lbl2_Parents.Location = New Point(Me.lbl2_Parents.Location.X, Me.tbox2_ParentName(2).Location.Y + Me.tbox2_ParentName(2).Height - Me.lbl2_Parents.Height)
        ' The guardian panel ends hidden.
        Me.pnl2_Parents.Visible = False
        '****************************************************************
        'Section:[Grooms]
        Me.pnl2_Grooms.BorderStyle = BorderStyle
        Me.pnl2_Grooms.BackColor = BorderColor
        ' The groom panel copies the guardian layout. The one difference is its one-line caption,
        ' which is lined up with row 1.
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_Grooms)
        ' PROPERTIES:[Label]
        Me.lbl2_Grooms.Font = Fnt13B
        Me.lbl2_Grooms.Text = "Grooms:"
        Me.lbl2_Grooms.AutoSize = True
        Me.pnl2_Grooms.Controls.Add(Me.lbl2_Grooms)
        Me.lbl2_GroomName.Font = Fnt8B
        Me.lbl2_GroomName.Text = "Name:"
        Me.lbl2_GroomName.AutoSize = True
        Me.pnl2_Grooms.Controls.Add(Me.lbl2_GroomName)
        Me.lbl2_GroomPhone.Font = Fnt8B
        Me.lbl2_GroomPhone.Text = "Phone:"
        Me.lbl2_GroomPhone.AutoSize = True
        Me.pnl2_Grooms.Controls.Add(Me.lbl2_GroomPhone)
        Me.lbl2_GroomEmail.Font = Fnt8B
        Me.lbl2_GroomEmail.Text = "Email:"
        Me.lbl2_GroomEmail.AutoSize = True
        Me.pnl2_Grooms.Controls.Add(Me.lbl2_GroomEmail)
        ' PROPERTIES:[TextBox]
        For IDX = 1 To Comp.NumRidersInUnit
            Me.tbox2_GroomName(IDX) = New TextBox
            Me.tbox2_GroomName(IDX).Name = "GroomName." & CStr(IDX)
            Me.tbox2_GroomName(IDX).Font = Fnt8R
            Me.tbox2_GroomName(IDX).Width = RiderNameWidth
            AddHandler Me.tbox2_GroomName(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_GroomName(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_GroomName(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Grooms.Controls.Add(Me.tbox2_GroomName(IDX))
            Me.tbox2_GroomPhone(IDX) = New TextBox
            Me.tbox2_GroomPhone(IDX).Name = "GroomPhone." & CStr(IDX)
            Me.tbox2_GroomPhone(IDX).Font = Fnt8R
            Me.tbox2_GroomPhone(IDX).Width = TrainerPhoneWidth
            AddHandler Me.tbox2_GroomPhone(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_GroomPhone(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_GroomPhone(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Grooms.Controls.Add(Me.tbox2_GroomPhone(IDX))
            Me.tbox2_GroomEmail(IDX) = New TextBox
            Me.tbox2_GroomEmail(IDX).Name = "GroomEmail." & CStr(IDX)
            Me.tbox2_GroomEmail(IDX).Font = Fnt8R
            Me.tbox2_GroomEmail(IDX).Width = RiderEmailWidth
            AddHandler Me.tbox2_GroomEmail(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_GroomEmail(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_GroomEmail(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_Grooms.Controls.Add(Me.tbox2_GroomEmail(IDX))
        Next IDX
        ' PROPERTIES:[Location]
        Me.lbl2_Grooms.Location = New Point(5, 5)
        ' The groom name column starts 10 px right of the one-line "Grooms:" caption.
        Me.lbl2_GroomName.Location = New Point(Me.lbl2_Grooms.Location.X + Me.lbl2_Grooms.Width + 10, 2)
        Me.tbox2_GroomName(1).Location = New Point(Me.lbl2_GroomName.Location.X, Me.lbl2_GroomName.Location.Y + Me.lbl2_GroomName.Height)

        ' Rows 2 to 5 are placed by fixed index, so each must hold a box from the loop above.
        Me.tbox2_GroomName(2).Location = New Point(Me.lbl2_GroomName.Location.X, Me.tbox2_GroomName(1).Location.Y + Me.tbox2_GroomName(1).Height + 5)
        Me.tbox2_GroomName(3).Location = New Point(Me.lbl2_GroomName.Location.X, Me.tbox2_GroomName(2).Location.Y + Me.tbox2_GroomName(2).Height + 5)
        Me.tbox2_GroomName(4).Location = New Point(Me.lbl2_GroomName.Location.X, Me.tbox2_GroomName(3).Location.Y + Me.tbox2_GroomName(3).Height + 5)
        Me.tbox2_GroomName(5).Location = New Point(Me.lbl2_GroomName.Location.X, Me.tbox2_GroomName(4).Location.Y + Me.tbox2_GroomName(4).Height + 5)
        ' The phone column starts 10 px right of the row 1 name box and uses the trainer phone
        ' width.
        Me.lbl2_GroomPhone.Location = New Point(Me.tbox2_GroomName(1).Location.X + Me.tbox2_GroomName(1).Width + 10, 2)
        Me.tbox2_GroomPhone(1).Location = New Point(Me.lbl2_GroomPhone.Location.X, Me.lbl2_GroomPhone.Location.Y + Me.lbl2_GroomPhone.Height)
        Me.tbox2_GroomPhone(2).Location = New Point(Me.lbl2_GroomPhone.Location.X, Me.tbox2_GroomPhone(1).Location.Y + Me.tbox2_GroomPhone(1).Height + 5)
        Me.tbox2_GroomPhone(3).Location = New Point(Me.lbl2_GroomPhone.Location.X, Me.tbox2_GroomPhone(2).Location.Y + Me.tbox2_GroomPhone(2).Height + 5)
        Me.tbox2_GroomPhone(4).Location = New Point(Me.lbl2_GroomPhone.Location.X, Me.tbox2_GroomPhone(3).Location.Y + Me.tbox2_GroomPhone(3).Height + 5)
        Me.tbox2_GroomPhone(5).Location = New Point(Me.lbl2_GroomPhone.Location.X, Me.tbox2_GroomPhone(4).Location.Y + Me.tbox2_GroomPhone(4).Height + 5)
        ' The email column is the rightmost groom column and uses the rider email width.
        Me.lbl2_GroomEmail.Location = New Point(Me.tbox2_GroomPhone(1).Location.X + Me.tbox2_GroomPhone(1).Width + 10, 2)
        Me.tbox2_GroomEmail(1).Location = New Point(Me.lbl2_GroomEmail.Location.X, Me.lbl2_GroomEmail.Location.Y + Me.lbl2_GroomEmail.Height)
        Me.tbox2_GroomEmail(2).Location = New Point(Me.lbl2_GroomEmail.Location.X, Me.tbox2_GroomEmail(1).Location.Y + Me.tbox2_GroomEmail(1).Height + 5)
        Me.tbox2_GroomEmail(3).Location = New Point(Me.lbl2_GroomEmail.Location.X, Me.tbox2_GroomEmail(2).Location.Y + Me.tbox2_GroomEmail(2).Height + 5)
        Me.tbox2_GroomEmail(4).Location = New Point(Me.lbl2_GroomEmail.Location.X, Me.tbox2_GroomEmail(3).Location.Y + Me.tbox2_GroomEmail(3).Height + 5)
        Me.tbox2_GroomEmail(5).Location = New Point(Me.lbl2_GroomEmail.Location.X, Me.tbox2_GroomEmail(4).Location.Y + Me.tbox2_GroomEmail(4).Height + 5)

        ' PROPERTIES:[Size of this objects]
        Me.pnl2_Grooms.Width = Me.tbox2_GroomEmail(1).Location.X + Me.tbox2_GroomEmail(1).Width + 5
        ' The height ends 5 px below row 5 of the email column.
        Me.pnl2_Grooms.Height = Me.tbox2_GroomEmail(5).Location.Y + Me.tbox2_GroomEmail(5).Height + 5
        ' This one-line caption lines up with the bottom of row 1, as in the trainer, rider and
        ' pony sections.
        Me.lbl2_Grooms.Location = New Point(Me.lbl2_Grooms.Location.X, Me.tbox2_GroomName(1).Location.Y + Me.tbox2_GroomName(1).Height - Me.lbl2_Grooms.Height)
        ' The groom panel ends hidden.
        Me.pnl2_Grooms.Visible = False
        '****************************************************************
        'Section:[Arena Party]
        Me.pnl2_ArenaParty.BorderStyle = BorderStyle
        Me.pnl2_ArenaParty.BackColor = BorderColor
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_ArenaParty)
        ' PROPERTIES:[Label]
        Me.lbl2_ArenaParty.Font = Fnt13B
        Me.lbl2_ArenaParty.Text = "Arena Party:"
        Me.lbl2_ArenaParty.AutoSize = True
        Me.pnl2_ArenaParty.Controls.Add(Me.lbl2_ArenaParty)
        Me.lbl2_ArenaPartyName.Font = Fnt8B
        Me.lbl2_ArenaPartyName.Text = "Name:"
        Me.lbl2_ArenaPartyName.AutoSize = True
        Me.pnl2_ArenaParty.Controls.Add(Me.lbl2_ArenaPartyName)
        Me.lbl2_ArenaPartyClub.Font = Fnt8B
        Me.lbl2_ArenaPartyClub.Text = "Club:"
        Me.lbl2_ArenaPartyClub.AutoSize = True
        Me.pnl2_ArenaParty.Controls.Add(Me.lbl2_ArenaPartyClub)
        ' PROPERTIES:[TextBox]
        For IDX = 1 To 2
            Me.tbox2_ArenaPartyName(IDX) = New TextBox
            Me.tbox2_ArenaPartyName(IDX).Name = "ArenaPartyName." & CStr(IDX)
            Me.tbox2_ArenaPartyName(IDX).Font = Fnt8R
            Me.tbox2_ArenaPartyName(IDX).Width = TrainerNameWidth
            AddHandler Me.tbox2_ArenaPartyName(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_ArenaPartyName(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_ArenaPartyName(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_ArenaParty.Controls.Add(Me.tbox2_ArenaPartyName(IDX))
            Me.tbox2_ArenaPartyClub(IDX) = New TextBox
            Me.tbox2_ArenaPartyClub(IDX).Name = "ArenaPartyClub." & CStr(IDX)
            Me.tbox2_ArenaPartyClub(IDX).Font = Fnt8R
            Me.tbox2_ArenaPartyClub(IDX).Width = TrainerClubWidth
            AddHandler Me.tbox2_ArenaPartyClub(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_ArenaPartyClub(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_ArenaPartyClub(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_ArenaParty.Controls.Add(Me.tbox2_ArenaPartyClub(IDX))
        Next IDX
        ' PROPERTIES:[Location]
        Me.lbl2_ArenaParty.Location = New Point(5, 5)
        ' The name column starts 10 px right of the caption and is as wide as the trainer name
        ' box.
        Me.lbl2_ArenaPartyName.Location = New Point(Me.lbl2_ArenaParty.Location.X + Me.lbl2_ArenaParty.Width + 10, 2)
        Me.tbox2_ArenaPartyName(1).Location = New Point(Me.lbl2_ArenaPartyName.Location.X, Me.lbl2_ArenaPartyName.Location.Y + Me.lbl2_ArenaPartyName.Height)
        ' Row 2 sits 5 px below row 1. Example: row 1 at Y 18 with a height of 20 puts row 2 at
        ' 43.
        Me.tbox2_ArenaPartyName(2).Location = New Point(Me.lbl2_ArenaPartyName.Location.X, Me.tbox2_ArenaPartyName(1).Location.Y + Me.tbox2_ArenaPartyName(1).Height + 5)
        ' The club column starts 10 px right of the row 1 name box.
        Me.lbl2_ArenaPartyClub.Location = New Point(Me.tbox2_ArenaPartyName(1).Location.X + Me.tbox2_ArenaPartyName(1).Width + 10, 2)
        Me.tbox2_ArenaPartyClub(1).Location = New Point(Me.lbl2_ArenaPartyClub.Location.X, Me.lbl2_ArenaPartyClub.Location.Y + Me.lbl2_ArenaPartyClub.Height)
        Me.tbox2_ArenaPartyClub(2).Location = New Point(Me.lbl2_ArenaPartyClub.Location.X, Me.tbox2_ArenaPartyClub(1).Location.Y + Me.tbox2_ArenaPartyClub(1).Height + 5)
        ' PROPERTIES:[Size of this objects]
        Me.pnl2_ArenaParty.Width = Me.tbox2_ArenaPartyClub(1).Location.X + Me.tbox2_ArenaPartyClub(1).Width + 5
        ' The height ends 5 px below row 2. Example: 43 + 20 + 5 = 68.
        Me.pnl2_ArenaParty.Height = Me.tbox2_ArenaPartyClub(2).Location.Y + Me.tbox2_ArenaPartyClub(2).Height + 5
        ' The caption lines up with the bottom of row 1.
        Me.lbl2_ArenaParty.Location = New Point(Me.lbl2_ArenaParty.Location.X, Me.tbox2_ArenaPartyName(1).Location.Y + Me.tbox2_ArenaPartyName(1).Height - Me.lbl2_ArenaParty.Height)
        ' The arena party panel ends hidden.
        Me.pnl2_ArenaParty.Visible = False
        '****************************************************************
        'Section:[AssRef]
        Me.pnl2_AssRef.BorderStyle = BorderStyle
        Me.pnl2_AssRef.BackColor = BorderColor
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_AssRef)
        ' PROPERTIES:[Label]
        Me.lbl2_AssRef.Font = Fnt13B
        ' The caption text is shown exactly as written here.
        Me.lbl2_AssRef.Text = "AssRef:"
        Me.lbl2_AssRef.AutoSize = True
        Me.pnl2_AssRef.Controls.Add(Me.lbl2_AssRef)
        Me.lbl2_AssRefName.Font = Fnt8B
        Me.lbl2_AssRefName.Text = "Name:"
        Me.lbl2_AssRefName.AutoSize = True
        Me.pnl2_AssRef.Controls.Add(Me.lbl2_AssRefName)
        Me.lbl2_AssRefClub.Font = Fnt8B
        Me.lbl2_AssRefClub.Text = "Club:"
        Me.lbl2_AssRefClub.AutoSize = True
        Me.pnl2_AssRef.Controls.Add(Me.lbl2_AssRefClub)
        Me.lbl2_AssRefLevel.Font = Fnt8B
        Me.lbl2_AssRefLevel.Text = "Grade:"
        Me.lbl2_AssRefLevel.AutoSize = True
        Me.pnl2_AssRef.Controls.Add(Me.lbl2_AssRefLevel)
        Me.lbl2_AssRefAge.Font = Fnt8B
        Me.lbl2_AssRefAge.Text = "Age/Born:"
        Me.lbl2_AssRefAge.AutoSize = True
        Me.pnl2_AssRef.Controls.Add(Me.lbl2_AssRefAge)

        ' PROPERTIES:[TextBox]
        For IDX = 1 To 2
            Me.tbox2_AssRefName(IDX) = New TextBox
            Me.tbox2_AssRefName(IDX).Name = "AssRefName." & CStr(IDX)
            Me.tbox2_AssRefName(IDX).Font = Fnt8R
            Me.tbox2_AssRefName(IDX).Width = TrainerNameWidth
            AddHandler Me.tbox2_AssRefName(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_AssRefName(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_AssRefName(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_AssRef.Controls.Add(Me.tbox2_AssRefName(IDX))
            Me.tbox2_AssRefClub(IDX) = New TextBox
            Me.tbox2_AssRefClub(IDX).Name = "AssRefClub." & CStr(IDX)
            Me.tbox2_AssRefClub(IDX).Font = Fnt8R
            Me.tbox2_AssRefClub(IDX).Width = TrainerClubWidth
            AddHandler Me.tbox2_AssRefClub(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_AssRefClub(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_AssRefClub(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_AssRef.Controls.Add(Me.tbox2_AssRefClub(IDX))
            Me.tbox2_AssRefLevel(IDX) = New TextBox
            Me.tbox2_AssRefLevel(IDX).Name = "AssRefLevel." & CStr(IDX)
            Me.tbox2_AssRefLevel(IDX).Font = Fnt8R
            Me.tbox2_AssRefLevel(IDX).Width = TrainerLicenceWidth
            AddHandler Me.tbox2_AssRefLevel(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_AssRefLevel(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_AssRefLevel(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_AssRef.Controls.Add(Me.tbox2_AssRefLevel(IDX))
            Me.tbox2_AssRefAge(IDX) = New TextBox
            Me.tbox2_AssRefAge(IDX).Name = "AssRefAge." & CStr(IDX)
            Me.tbox2_AssRefAge(IDX).Font = Fnt8R
            Me.tbox2_AssRefAge(IDX).Width = TrainerAgeWidth
            AddHandler Me.tbox2_AssRefAge(IDX).MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
            AddHandler Me.tbox2_AssRefAge(IDX).KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
            AddHandler Me.tbox2_AssRefAge(IDX).Leave, AddressOf CommonHandler_tbox_SubData_Leave
            Me.pnl2_AssRef.Controls.Add(Me.tbox2_AssRefAge(IDX))
        Next IDX
        ' PROPERTIES:[Location]
        Me.lbl2_AssRef.Location = New Point(5, 5)
        ' The name column starts 10 px right of the caption. The club, grade and age columns
        ' follow, each 10 px right of the box before it.
        Me.lbl2_AssRefName.Location = New Point(Me.lbl2_AssRef.Location.X + Me.lbl2_AssRef.Width + 10, 2)
        Me.tbox2_AssRefName(1).Location = New Point(Me.lbl2_AssRefName.Location.X, Me.lbl2_AssRefName.Location.Y + Me.lbl2_AssRefName.Height)
        ' Row 2 of each column sits 5 px below row 1, as in the arena party section.
        Me.tbox2_AssRefName(2).Location = New Point(Me.lbl2_AssRefName.Location.X, Me.tbox2_AssRefName(1).Location.Y + Me.tbox2_AssRefName(1).Height + 5)
        Me.lbl2_AssRefClub.Location = New Point(Me.tbox2_AssRefName(1).Location.X + Me.tbox2_AssRefName(1).Width + 10, 2)
        Me.tbox2_AssRefClub(1).Location = New Point(Me.lbl2_AssRefClub.Location.X, Me.lbl2_AssRefClub.Location.Y + Me.lbl2_AssRefClub.Height)
        Me.tbox2_AssRefClub(2).Location = New Point(Me.lbl2_AssRefClub.Location.X, Me.tbox2_AssRefClub(1).Location.Y + Me.tbox2_AssRefClub(1).Height + 5)
        ' The grade column starts 10 px right of the row 1 club box.
        Me.lbl2_AssRefLevel.Location = New Point(Me.tbox2_AssRefClub(1).Location.X + Me.tbox2_AssRefClub(1).Width + 10, 2)
        Me.tbox2_AssRefLevel(1).Location = New Point(Me.lbl2_AssRefLevel.Location.X, Me.lbl2_AssRefLevel.Location.Y + Me.lbl2_AssRefLevel.Height)
        Me.tbox2_AssRefLevel(2).Location = New Point(Me.lbl2_AssRefLevel.Location.X, Me.tbox2_AssRefLevel(1).Location.Y + Me.tbox2_AssRefLevel(1).Height + 5)
        ' The age column is the rightmost column in this section.
        Me.lbl2_AssRefAge.Location = New Point(Me.tbox2_AssRefLevel(1).Location.X + Me.tbox2_AssRefLevel(1).Width + 10, 2)
        Me.tbox2_AssRefAge(1).Location = New Point(Me.lbl2_AssRefAge.Location.X, Me.lbl2_AssRefAge.Location.Y + Me.lbl2_AssRefAge.Height)
        Me.tbox2_AssRefAge(2).Location = New Point(Me.lbl2_AssRefAge.Location.X, Me.tbox2_AssRefAge(1).Location.Y + Me.tbox2_AssRefAge(1).Height + 5)
        ' PROPERTIES:[Size of this objects]
        Me.pnl2_AssRef.Width = Me.tbox2_AssRefAge(1).Location.X + Me.tbox2_AssRefAge(1).Width + 5
        ' The height ends 5 px below row 2 of the boxes.
        Me.pnl2_AssRef.Height = Me.tbox2_AssRefAge(2).Location.Y + Me.tbox2_AssRefLevel(2).Height + 5
        ' The caption lines up with the bottom of row 1.
        Me.lbl2_AssRef.Location = New Point(Me.lbl2_AssRef.Location.X, Me.tbox2_AssRefName(1).Location.Y + Me.tbox2_AssRefName(1).Height - Me.lbl2_AssRef.Height)
        ' The assistant referee panel ends hidden.
        Me.pnl2_AssRef.Visible = False
        '****************************************************************
        'Section:[AddInfo]
        Me.pnl2_AddInfo.BorderStyle = BorderStyle
        Me.pnl2_AddInfo.BackColor = BorderColor
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_AddInfo)
        ' PROPERTIES:[Label]
        Me.lbl2_AddInfo.Font = Fnt13B
        ' This two-line caption is much taller than a one-line one, which is why its Y is taken
        ' from the bottom of the box further down.
        Me.lbl2_AddInfo.Text = "Additional" & vbCrLf & "Info:"
        Me.lbl2_AddInfo.AutoSize = True
        Me.pnl2_AddInfo.Controls.Add(Me.lbl2_AddInfo)

        ' PROPERTIES:[TextBox]
        Me.tbox2_AddInfo.Name = "AddInfo." & CStr(1)
        Me.tbox2_AddInfo.Font = Fnt8R
        Me.tbox2_AddInfo.Width = AddInfoWidth
        ' This is the only box in the method whose Height is set directly.
        Me.tbox2_AddInfo.Height = AddInfoHeight
        ' Multiline lets this box show several lines of text within its 500 by 50 px area.
        Me.tbox2_AddInfo.Multiline = True
        AddHandler Me.tbox2_AddInfo.MouseDown, AddressOf CommonHandler_tbox_SubData_MouseDown
        AddHandler Me.tbox2_AddInfo.KeyPress, AddressOf CommonHandler_tbox_SubData_KeyPress
        AddHandler Me.tbox2_AddInfo.Leave, AddressOf CommonHandler_tbox_SubData_Leave
        Me.pnl2_AddInfo.Controls.Add(Me.tbox2_AddInfo)

        ' PROPERTIES:[Location]
        Me.lbl2_AddInfo.Location = New Point(5, 5)
        ' The box sits 10 px right of the caption at Y 5, so its top is 5 px inside the panel.
        Me.tbox2_AddInfo.Location = New Point(Me.lbl2_AddInfo.Location.X + Me.lbl2_AddInfo.Width + 10, 5)

        ' The panel wraps the box with a 5 px margin. Example: a caption width of 100 puts the box
        ' at X 115, giving a panel width of 115 + 500 + 5 = 620 and a height of 5 + 50 + 5 = 60.
        Me.pnl2_AddInfo.Width = Me.tbox2_AddInfo.Location.X + Me.tbox2_AddInfo.Width + 5
        Me.pnl2_AddInfo.Height = Me.tbox2_AddInfo.Location.Y + Me.tbox2_AddInfo.Height + 5

        ' The two-line caption has its bottom lined up with the bottom of the box, so it stays
        ' inside the panel.
        Me.lbl2_AddInfo.Location = New Point(Me.lbl2_AddInfo.Location.X, Me.tbox2_AddInfo.Location.Y + Me.tbox2_AddInfo.Height - Me.lbl2_AddInfo.Height)
        ' The additional info panel ends hidden.
        Me.pnl2_AddInfo.Visible = False
        '****************************************************************
        'Section:[NationalFlag]
        Me.pnl2_NationalFlag.BorderStyle = BorderStyle
        Me.pnl2_NationalFlag.BackColor = BorderColor
        Me.pnl_FormDataInfo.Controls.Add(Me.pnl2_NationalFlag)
        ' PROPERTIES:[Label]
        Me.lbl2_NationalFlag.Font = Fnt13B
        Me.lbl2_NationalFlag.Text = "National Flag:"
        Me.lbl2_NationalFlag.AutoSize = True
        Me.pnl2_NationalFlag.Controls.Add(Me.lbl2_NationalFlag)

        ' PROPERTIES:[NATIONALFLAGBox]
        For IDX = 1 To 2
            ' A new PictureBox is created on each pass. Its size, border and stretch mode are then
            ' set before it is added to the flag panel.
            Me.pbox2_NationalFlag(IDX) = New PictureBox
            ' Each picture is 143 by 84 px. StretchImage scales any image to exactly that size,
            ' ignoring its aspect ratio.
            Me.pbox2_NationalFlag(IDX).Size = New Size(143, 84)
            ' BorderStyle here is the local variable, but reading FixedSingle through it still
            ' gives the enum member. The pictures get a single-line border while the panels have
            ' none.
            Me.pbox2_NationalFlag(IDX).BorderStyle = BorderStyle.FixedSingle
            Me.pbox2_NationalFlag(IDX).SizeMode = PictureBoxSizeMode.StretchImage
            ' The picture is added before its name box, and both become children of
            ' pnl2_NationalFlag.
            Me.pnl2_NationalFlag.Controls.Add(Me.pbox2_NationalFlag(IDX))

            ' These flag name boxes get no Name and none of the shared handlers, unlike every
            ' other text box in this method.
            Me.tbox2_NationalFlag(IDX) = New TextBox
            Me.tbox2_NationalFlag(IDX).Font = Fnt8R
            ' Each flag name box starts with the same fixed text, which stays until other code or
            ' the user changes it.
            Me.tbox2_NationalFlag(IDX).Text = "Australia"
            Me.tbox2_NationalFlag(IDX).Width = NationalFlagWidth
            Me.pnl2_NationalFlag.Controls.Add(Me.tbox2_NationalFlag(IDX))
        Next IDX
        ' PROPERTIES:[Location]
        Me.lbl2_NationalFlag.Location = New Point(5, 5)
        ' The first picture sits beside the caption at Y 5, and its name box sits 5 px under it.
        ' Example: the box lands at Y 5 + 84 + 5 = 94.
        Me.pbox2_NationalFlag(1).Location = New Point(Me.lbl2_NationalFlag.Location.X + Me.lbl2_NationalFlag.Width + 10, 5)
        ' The name box shares the picture's left edge.
        Me.tbox2_NationalFlag(1).Location = New Point(Me.pbox2_NationalFlag(1).Location.X, Me.pbox2_NationalFlag(1).Location.Y + Me.pbox2_NationalFlag(1).Height + 5)
        ' The width comes from the name box, which at 150 px is wider than the 143 px picture, so
        ' the panel covers both.
        Me.pnl2_NationalFlag.Width = Me.tbox2_NationalFlag(1).Location.X + Me.tbox2_NationalFlag(1).Width + 5
        ' The height ends 5 px below the name box, so it covers both the picture and the box.
        ' Example: 94 + 20 + 5 = 119.
        Me.pnl2_NationalFlag.Height = Me.tbox2_NationalFlag(1).Location.Y + Me.tbox2_NationalFlag(1).Height + 5
        ' Unlike the other sections, the caption Y here is the fixed value 15 rather than a value
        ' computed from a box.
        Me.lbl2_NationalFlag.Location = New Point(Me.lbl2_NationalFlag.Location.X, 15)
        ' The flag panel ends hidden.
        Me.pnl2_NationalFlag.Visible = False
        '****************************************************************
    End Sub


#End Region

End Class
