' Lets the user map spreadsheet column letters to each kind of participant and official data to
' import, and choose which rows to read. ConfigureTabControl builds every checkbox and combo box
' at run time on tab pages chosen by Comp.Type, and tags each one with a three-digit id in
' AccessibleName. The two event handlers link a checkbox to the combo boxes that share its first
' two id digits, and record each choice by id in the caller's arrays and in Comp.F3BulkReadConfig.
' Load must build the controls before Shown restores saved letters, and Save validates everything
' before closing with DialogResult.OK.
Option Strict Off

''' <summary>
''' Control ids are three-digit strings. The first digit names the group (1 unit, 2 riders, 3
''' ponies, 4 trainer, 5 guardians, 6 grooms, 7 arena party, 8 assistant referees, 9 nationality and
''' additional info), the second the information type, and the third the rider index. Every checkbox
''' id ends in 1, while its combos run from 1 to Comp.NumRidersInUnit, so checkbox "211" governs
''' rider name combos "211", "212" and so on. Fixed people, such as the officials, are told apart by
''' the second digit instead, so each of their checkboxes drives a single combo.
''' </summary>
Public Class frm_03TPIBulkRead
    'Received from previous form
    Private wrk_DataType() As Boolean
    ''' <summary>
    ''' These arrays arrive by reference from the caller, so every write below lands in the caller's
    ''' own array. wrk_DataType and wrk_ColunmLetter are both indexed by the numeric value of a
    ''' control id, with the id string converted implicitly under Option Strict Off. "931" is the
    ''' highest id written, so both arrays need an upper bound of at least 931.
    ''' </summary>
    Private wrk_ColunmLetter() As String
    ''' <summary>
    ''' Index 1 holds the read mode: 1 for the until-empty choice, 2 for an explicit range. Index 2
    ''' holds the header flag (1 or 0) in mode 1, or the first row in mode 2. Index 3 holds the last
    ''' row in mode 2. The Save handler is the only writer, and the array needs an upper bound of at
    ''' least 3.
    ''' </summary>
    Private wrk_WhatRowsToRead() As Integer
    'TabPages
    Private tp_Unit As New TabPage
    ''' <summary>
    ''' This page is added to the tab control only for Pair and Team. For Ind it never receives
    ''' controls, so the Save handler's pass over its Controls adds nothing, and the checkbox
    ''' handler never visits it.
    ''' </summary>
    Private tp_Riders As New TabPage
    Private tp_Ponies As New TabPage
    Private tp_Trainer As New TabPage
    Private tp_Guardians As New TabPage
    Private tp_Grooms As New TabPage
    Private tp_Officials As New TabPage
    Private tp_AddInfo As New TabPage
    'FormDefinitions
    'UNIT
    Private chbox_UnitName As CheckBox
    ''' <summary>
    ''' Each checkbox and combo field stays Nothing until ConfigureTabControl creates the control
    ''' and assigns it through a ByRef parameter. Which fields get assigned depends on Comp.Type,
    ''' and the other methods guard the type-specific fields with the same Comp.Type tests.
    ''' </summary>
    Private chbox_UnitColor As CheckBox
    Private chbox_UnitClub As CheckBox
    Private chbox_UnitPhone As CheckBox
    Private chbox_UnitEmail As CheckBox
    Private cbox_UnitName As ComboBox
    Private cbox_UnitColor As ComboBox
    Private cbox_UnitClub As ComboBox
    Private cbox_UnitPhone As ComboBox
    Private cbox_UnitEmail As ComboBox
    'RIDER
    Private lbl_InfoType2 As Label
    Private lbl_ColLetter2 As Label
    ''' <summary>
    ''' These slots hold the rider column headings. The same slots are refilled with the Pony,
    ''' Parent and Groom headings on later tabs, so after ConfigureTabControl each slot refers only
    ''' to the last label created there. The earlier labels remain on their own tab pages.
    ''' </summary>
    Private lbl_Rider(5) As Label
    Private chbox_RiderName As CheckBox
    Private chbox_RiderClub As CheckBox
    Private chbox_RiderLicence As CheckBox
    Private chbox_RiderAge As CheckBox
    Private chbox_RiderPhone As CheckBox
    Private chbox_RiderEmail As CheckBox
    Private chbox_RiderHeight As CheckBox
    Private chbox_RiderWeight As CheckBox
    ''' <summary>
    ''' The per-rider arrays have an upper bound of 5. Slot 0 is never filled and the loops use 1 to
    ''' Comp.NumRidersInUnit, so that count must stay at or below 5 for these arrays.
    ''' </summary>
    Private cbox_RiderName(5) As ComboBox
    Private cbox_RiderClub(5) As ComboBox
    Private cbox_RiderLicence(5) As ComboBox
    Private cbox_RiderAge(5) As ComboBox
    Private cbox_RiderPhone(5) As ComboBox
    Private cbox_RiderEmail(5) As ComboBox
    Private cbox_RiderHeight(5) As ComboBox
    Private cbox_RiderWeight(5) As ComboBox
    'PONY
    Private lbl_ColLetter3 As Label
    Private chbox_PonyName As CheckBox
    Private chbox_PonyLicence As CheckBox
    Private chbox_PonyAge As CheckBox
    Private chbox_PonyHeight As CheckBox
    Private chbox_PonySex As CheckBox
    Private chbox_PonyOwner As CheckBox
    Private cbox_PonyName(5) As ComboBox
    Private cbox_PonyLicence(5) As ComboBox
    Private cbox_PonyAge(5) As ComboBox
    Private cbox_PonyHeight(5) As ComboBox
    Private cbox_PonySex(5) As ComboBox
    Private cbox_PonyOwner(5) As ComboBox
    'TRAINER
    Private chbox_TrainerName As CheckBox
    Private chbox_TrainerClub As CheckBox
    Private chbox_TrainerLicence As CheckBox
    Private chbox_TrainerAge As CheckBox
    Private chbox_TrainerPhone As CheckBox
    Private chbox_TrainerEmail As CheckBox
    Private cbox_TrainerName As ComboBox
    Private cbox_TrainerClub As ComboBox
    Private cbox_TrainerLicence As ComboBox
    Private cbox_TrainerAge As ComboBox
    Private cbox_TrainerPhone As ComboBox
    Private cbox_TrainerEmail As ComboBox
    'GUARDIANS i.e. PARENTS
    Private chbox_GuardianName As CheckBox
    Private chbox_GuardianPhone As CheckBox
    Private chbox_GuardianEmail As CheckBox
    Private cbox_GuardianName(5) As ComboBox
    Private cbox_GuardianPhone(5) As ComboBox
    Private cbox_GuardianEmail(5) As ComboBox
    'GROOMS
    Private chbox_GroomName As CheckBox
    Private chbox_GroomPhone As CheckBox
    Private chbox_GroomEmail As CheckBox
    Private cbox_GroomName(5) As ComboBox
    Private cbox_GroomPhone(5) As ComboBox
    Private cbox_GroomEmail(5) As ComboBox
    'OFFICIALS
    'Arena Party
    Private lbl_ArenaParty(2) As Label
    Private chbox_ArenaPartyName(2) As CheckBox
    Private chbox_ArenaPartyClub(2) As CheckBox
    Private cbox_ArenaPartyName(2) As ComboBox
    Private cbox_ArenaPartyClub(2) As ComboBox
    'AssRef 1 and 2
    Private lbl_AssRef(2) As Label
    Private chbox_AssRefName(2) As CheckBox
    Private chbox_AssRefClub(2) As CheckBox
    Private chbox_AssRefLevel(2) As CheckBox
    Private chbox_AssRefAge(2) As CheckBox
    Private cbox_AssRefName(2) As ComboBox
    Private cbox_AssRefClub(2) As ComboBox
    Private cbox_AssRefLevel(2) As ComboBox
    Private cbox_AssRefAge(2) As ComboBox
    'ADD. INFO.
    'Nationality && Flag
    Private lbl_Nationality As Label
    ''' <summary>
    ''' Slot 2 is created only when Comp.Type is "Pair", and every later use of it sits behind the
    ''' same test.
    ''' </summary>
    Private chbox_Nationality(2) As CheckBox
    Private cbox_Nationality(2) As ComboBox
    Private lbl_AddInfo As Label
    Private chbox_AddInfo As CheckBox
    Private cbox_AddInfo As ComboBox
    'Variables

    Private Letters() As String =
    {"",
     "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z",
     "AA", "AB", "AC", "AD", "AE", "AF", "AG", "AH", "AI", "AJ", "AK", "AL", "AM", "AN", "AO", "AP", "AQ", "AR", "AS", "AT", "AU", "AV", "AW", "AX", "AY", "AZ",
     "BA", "BB", "BC", "BD", "BE", "BF", "BG", "BH", "BI", "BJ", "BK", "BL", "BM", "BN", "BO", "BP", "BQ", "BR", "BS", "BT", "BU", "BV", "BW", "BX", "BY", "BZ",
     "CA", "CB", "CC", "CD", "CE", "CF", "CG", "CH", "CI", "CJ", "CK", "CL", "CM", "CN", "CO", "CP", "CQ", "CR", "CS", "CT", "CU", "CV", "CW", "CX", "CY", "CZ",
     "DA", "DB", "DC", "DD", "DE", "DF", "DG", "DH", "DI", "DJ", "DK", "DL", "DM", "DN", "DO", "DP", "DQ", "DR", "DS", "DT", "DU", "DV", "DW", "DX", "DY", "DZ",
     "EA", "EB", "EC", "ED", "EE", "EF", "EG", "EH", "EI", "EJ", "EK", "EL", "EM", "EN", "EO", "EP", "EQ", "ER", "ES", "ET", "EU", "EV", "EW", "EX", "EY", "EZ"}

    '
    Public Sub New(new_DataType() As Boolean, new_ColunmLetter() As String, new_WhatRowsToRead() As Integer)
        InitializeComponent()
        ' The fields keep the caller's array references rather than copies, so the values written
        ' by the handlers and by Save are visible to whoever passed the arrays in.
        wrk_DataType = new_DataType
        wrk_ColunmLetter = new_ColunmLetter
        wrk_WhatRowsToRead = new_WhatRowsToRead
    End Sub

    ''' <summary>
    ''' The controls must exist before anything touches their fields, so ConfigureTabControl runs
    ''' first. Checking chbox_UnitName afterwards fires the checkbox handler, which reveals
    ''' cbox_UnitName and sets wrk_DataType(111) to True, since the unit name is mandatory.
    ''' </summary>
    Private Sub frm_03TPIBulkRead_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '
        'Place Form in correct Place
        ConfigurePopupWindow(Me, 95, 95)
        '
        'Configure TabControl and create the objects 
        ConfigureTabControl()
        '
        chbox_UnitName.Checked = True
    End Sub

    ''' <summary>
    ''' Each RestorePreviousColumns call is keyed by the id its control was given in
    ''' ConfigureTabControl, so the two lists must stay in step. An id changed in only one place
    ''' leaves the other restoring into the wrong control, or not at all.
    ''' </summary>
    Private Sub frm_03TPIBulkRead_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        '
        'Reapply Checkboxes and Combo Box Letters
        'because possibly user already configured the checkboxes and selected combo box letters,
        'and now wants to make some light changes.
        'So we restore what was previously configured

        'Unit Name, Color, Club, Licence, Age, Height, Wt, Phone, Email
        If Comp.Type = "Ind" Then
            ' For Ind, ids 141 to 171 hold the rider licence, age, height and weight, and the
            ' contact fields move to 181 and 191. Their combos are the index-1 slots of the rider
            ' arrays, placed on the unit tab.
            RestorePreviousColumns(chbox_UnitName, cbox_UnitName, "111")
            RestorePreviousColumns(chbox_UnitColor, cbox_UnitColor, "121")
            RestorePreviousColumns(chbox_UnitClub, cbox_UnitClub, "131")
            'Riders
            RestorePreviousColumns(chbox_RiderLicence, cbox_RiderLicence(1), "141")
            RestorePreviousColumns(chbox_RiderAge, cbox_RiderAge(1), "151")
            RestorePreviousColumns(chbox_RiderHeight, cbox_RiderHeight(1), "161")
            RestorePreviousColumns(chbox_RiderWeight, cbox_RiderWeight(1), "171")

            RestorePreviousColumns(chbox_UnitPhone, cbox_UnitPhone, "181")
            RestorePreviousColumns(chbox_UnitEmail, cbox_UnitEmail, "191")
        End If

        'Unit Name, Color, Club, Phone, Email
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            RestorePreviousColumns(chbox_UnitName, cbox_UnitName, "111")
            RestorePreviousColumns(chbox_UnitColor, cbox_UnitColor, "121")
            RestorePreviousColumns(chbox_UnitClub, cbox_UnitClub, "131")
            ' For Pair and Team the same ids 141 and 151 mean phone and email. A letter saved
            ' under one of these ids is therefore restored into a different field if Comp.Type
            ' differs between openings.
            RestorePreviousColumns(chbox_UnitPhone, cbox_UnitPhone, "141")
            RestorePreviousColumns(chbox_UnitEmail, cbox_UnitEmail, "151")
        End If

        'Riders
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            ' One checkbox governs a whole row of rider combos, so it is checked again for every
            ' rider. Only the first call that finds a saved letter changes its state and fires the
            ' handler. The id for rider 3's name, for example, is "21" & 3 = "213".
            For i1 = 1 To Comp.NumRidersInUnit
                'Name, Club, Licence, Age, Phone, Email, Height, Weight
                RestorePreviousColumns(chbox_RiderName, cbox_RiderName(i1), "21" & i1)
                RestorePreviousColumns(chbox_RiderClub, cbox_RiderClub(i1), "22" & i1)
                RestorePreviousColumns(chbox_RiderLicence, cbox_RiderLicence(i1), "23" & i1)
                RestorePreviousColumns(chbox_RiderAge, cbox_RiderAge(i1), "24" & i1)
                RestorePreviousColumns(chbox_RiderPhone, cbox_RiderPhone(i1), "25" & i1)
                RestorePreviousColumns(chbox_RiderEmail, cbox_RiderEmail(i1), "26" & i1)
                RestorePreviousColumns(chbox_RiderHeight, cbox_RiderHeight(i1), "27" & i1)
                RestorePreviousColumns(chbox_RiderWeight, cbox_RiderWeight(i1), "28" & i1)
            Next
        End If

        'Ponies
        For i2 = 1 To Comp.NumRidersInUnit
            'Name, Licence, Age, Height, Sex, Owner
            RestorePreviousColumns(chbox_PonyName, cbox_PonyName(i2), "31" & i2)
            ' Pony licence is kept per rider, so each rider has its own id "32" & i. Ponies,
            ' guardians and grooms are restored for every competition type.
            RestorePreviousColumns(chbox_PonyLicence, cbox_PonyLicence(i2), "32" & i2)
            RestorePreviousColumns(chbox_PonyAge, cbox_PonyAge(i2), "33" & i2)
            RestorePreviousColumns(chbox_PonyHeight, cbox_PonyHeight(i2), "34" & i2)
            RestorePreviousColumns(chbox_PonySex, cbox_PonySex(i2), "35" & i2)
            RestorePreviousColumns(chbox_PonyOwner, cbox_PonyOwner(i2), "36" & i2)
        Next

        'Trainer
        'Name,Club, Licence, Age, Phone, Email
        RestorePreviousColumns(chbox_TrainerName, cbox_TrainerName, "411")
        ' The trainer is a single person, so every trainer id ends in 1 and no loop is needed.
        RestorePreviousColumns(chbox_TrainerClub, cbox_TrainerClub, "421")
        RestorePreviousColumns(chbox_TrainerLicence, cbox_TrainerLicence, "431")
        RestorePreviousColumns(chbox_TrainerAge, cbox_TrainerAge, "441")
        RestorePreviousColumns(chbox_TrainerPhone, cbox_TrainerPhone, "451")
        RestorePreviousColumns(chbox_TrainerEmail, cbox_TrainerEmail, "461")

        'Guardians i.e. parents
        For i4 = 1 To Comp.NumRidersInUnit
            'Name, Phone, Email
            RestorePreviousColumns(chbox_GuardianName, cbox_GuardianName(i4), "51" & i4)
            RestorePreviousColumns(chbox_GuardianPhone, cbox_GuardianPhone(i4), "52" & i4)
            RestorePreviousColumns(chbox_GuardianEmail, cbox_GuardianEmail(i4), "53" & i4)
        Next

        'Grooms
        For i5 = 1 To Comp.NumRidersInUnit
            'Name, Phone, Email
            RestorePreviousColumns(chbox_GroomName, cbox_GroomName(i5), "61" & i5)
            RestorePreviousColumns(chbox_GroomPhone, cbox_GroomPhone(i5), "62" & i5)
            RestorePreviousColumns(chbox_GroomEmail, cbox_GroomEmail(i5), "63" & i5)
        Next

        'ARENA PARTY
        'Name and Club
        RestorePreviousColumns(chbox_ArenaPartyName(1), cbox_ArenaPartyName(1), "711")
        ' Arena party members are told apart by the second digit (71 and 72 for the first, 73 and
        ' 74 for the second), so each checkbox here pairs with exactly one combo.
        RestorePreviousColumns(chbox_ArenaPartyClub(1), cbox_ArenaPartyClub(1), "721")
        RestorePreviousColumns(chbox_ArenaPartyName(2), cbox_ArenaPartyName(2), "731")
        RestorePreviousColumns(chbox_ArenaPartyClub(2), cbox_ArenaPartyClub(2), "741")


        'Assistant Referees
        'Name, Club, Level && Age
        RestorePreviousColumns(chbox_AssRefName(1), cbox_AssRefName(1), "811")
        RestorePreviousColumns(chbox_AssRefClub(1), cbox_AssRefClub(1), "821")
        RestorePreviousColumns(chbox_AssRefLevel(1), cbox_AssRefLevel(1), "831")
        RestorePreviousColumns(chbox_AssRefAge(1), cbox_AssRefAge(1), "841")

        ' Assistant referee 2 continues the second-digit sequence at 85 to 88 rather than reusing
        ' 81 to 84 with another third digit. The checkbox handler matches on the first two digits
        ' only, so reusing them would tie both referees to one checkbox.
        RestorePreviousColumns(chbox_AssRefName(2), cbox_AssRefName(2), "851")
        RestorePreviousColumns(chbox_AssRefClub(2), cbox_AssRefClub(2), "861")
        RestorePreviousColumns(chbox_AssRefLevel(2), cbox_AssRefLevel(2), "871")
        RestorePreviousColumns(chbox_AssRefAge(2), cbox_AssRefAge(2), "881")

        'Additional Info
        'Nationality for Unit (Rider) 1
        RestorePreviousColumns(chbox_Nationality(1), cbox_Nationality(1), "911")

        'Nationality for Unit (Rider) 2
        If Comp.Type = "Pair" Then
            ' Nationality 2 exists only for Pair, matching ConfigureTabControl. For other types
            ' the checkbox slot is still Nothing.
            RestorePreviousColumns(chbox_Nationality(2), cbox_Nationality(2), "921")
        End If

        'Addt'l Info
        RestorePreviousColumns(chbox_AddInfo, cbox_AddInfo, "931")

        '
        DumpControlCoordinates()
    End Sub
    ''' <summary>
    ''' Checking the box fires the handler that makes the combo visible. Setting Text on a
    ''' DropDownList combo then selects the matching Letters entry, which fires the selection
    ''' handler and writes the same letter back to wrk_ColunmLetter and Comp.F3BulkReadConfig. An
    ''' empty or Nothing saved value leaves the pair untouched.
    ''' </summary>
    Private Sub RestorePreviousColumns(chbox As CheckBox, cbox As ComboBox, id As String)
        'If Column Letters were previously specified for this control
        If Not String.IsNullOrEmpty(Comp.F3BulkReadConfig(id)) Then
            chbox.Checked = True
            ' The text is set after the box is checked because the checked handler resets combos
            ' only when unchecking. Checking leaves the combo's index alone, so the restored
            ' letter survives.
            cbox.Text = Comp.F3BulkReadConfig(id)
        End If
    End Sub

    ''' <summary>
    ''' Lays out the whole dialog in pixels relative to ClientRectangle, then creates every
    ''' information-type checkbox and combo through CreateLabel, CreateCheckBox and CreateComboBox.
    ''' spacing1 is usually the X of a block's checkboxes, and spacing2 the offset from there to the
    ''' combos. spacing3 is either a running Y or, in the per-rider grids, the X step between rider
    ''' columns. resizefont is the Y step between rows.
    ''' </summary>
    Private Sub ConfigureTabControl()
        Dim resizefont As Integer
        Dim columnwidth, columnheight As Integer
        Dim crrnt_y As Integer
        Dim spacing1, spacing2, spacing3 As Integer
        'HEADING
        'Label Form Title
        lbl_Heading.Text = "Select the Columns to read from the SpreadSheet"
        lbl_Heading.Location = New Point(20, 20)
        lbl_Heading.Font = New Font(spScreenFontName, 26, FontStyle.Bold Or FontStyle.Italic)
        'END of Label Form Title
        'Form Buttons
        Dim fnt_Buttons As New Font(spScreenFontName, 14, FontStyle.Bold Or FontStyle.Italic)
        btn_SaveClose.Font = fnt_Buttons
        btn_CancelClose.Font = fnt_Buttons
        columnwidth = 190
        columnheight = 50
        btn_SaveClose.Size = New Size(columnwidth, columnheight)
        btn_CancelClose.Size = New Size(columnwidth, columnheight)
        btn_SaveClose.Text = "Save && Close"
        btn_CancelClose.Text = "Cancel && Close"
        ' Both buttons are 190 by 50 pixels. With a client width of 1600, Save & Close sits at X
        ' 1600 - 190 - 20 = 1390, Y 20.
        btn_SaveClose.Location = New Point(ClientRectangle.Width - btn_SaveClose.Width - 20, 20)
        ' Cancel & Close goes 20 pixels below Save, at Y 20 + 50 + 20 = 90. The rows group box is
        ' then placed 20 pixels below Cancel (Y 160 here), to the right of rtbox_UserInfo as it
        ' stands at that moment, before rtbox_UserInfo is moved.
        btn_CancelClose.Location = New Point(btn_SaveClose.Location.X, btn_SaveClose.Location.Y + btn_SaveClose.Height + 20)
        'END of Form Buttons
        'Position of setions containing text box && combo box
        gbox_SpecifyRows.Location = New Point(rtbox_UserInfo.Location.X + rtbox_UserInfo.Width + 20, btn_CancelClose.Location.Y + btn_CancelClose.Height + 20)
        'END of Position of setions containing text box && combo box
        'initialize controls
        rbtn_ReadUntilEmpty.Checked = False
        ' Neither read mode starts selected, and the row and header inputs start disabled.
        ' Choosing a radio button enables the matching inputs, and Save refuses to close until one
        ' mode is chosen.
        rbtn_ReadTheseLines.Checked = False
        tbox_RowFrom.Enabled = False
        tbox_RowTo.Enabled = False
        chbox_UseHeader.Enabled = False
        rtbox_UserInfo.TabStop = False
        rtbox_UserInfo.ReadOnly = True
        rtbox_UserInfo.BorderStyle = BorderStyle.None
        rtbox_UserInfo.BackColor = Me.BackColor
        rtbox_UserInfo.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 40)
        ' Stretches the info box so its bottom lines up with the bottom of gbox_SpecifyRows. For a
        ' group box at Y 160 with height 200 and the info box at Y 110, the height becomes 200 +
        ' 160 - 110 = 250.
        rtbox_UserInfo.Height = gbox_SpecifyRows.Height + gbox_SpecifyRows.Location.Y - rtbox_UserInfo.Location.Y
        rtbox_UserInfo.Font = New Font(spScreenFontName, 10, FontStyle.Bold Or FontStyle.Italic)
        rtbox_UserInfo.Text = "It is possible to add all your participants with all relevant information to SyveVel from a spreadsheet." & vbCrLf
        rtbox_UserInfo.Text = rtbox_UserInfo.Text & "In the spreadsheet each entry (a team, pair or a rider in a competition for individuals) must occupy one row each and the columns must specify the type of information of each entry." & vbCrLf
        rtbox_UserInfo.Text = rtbox_UserInfo.Text & "In the tabs below you can specify the column letters for the various information types." & vbCrLf
        rtbox_UserInfo.Text = rtbox_UserInfo.Text & "You must also specify what rows to read." & vbCrLf
        rtbox_UserInfo.Text = rtbox_UserInfo.Text & "Please note that currently only Excel spreadsheets are supported."
        '
        'TAB CONTROL
        'Font size for the Tabs
        Dim tab_Font As New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        tc_SpreadSheetConfig.Font = tab_Font

        'TAB TEXT
        tp_Unit.Text = Comp.DisplayTypePlural(False)
        tp_Riders.Text = "Riders"
        tp_Ponies.Text = "Ponies"
        tp_Trainer.Text = "Trainer"
        tp_Guardians.Text = "Guardians"
        tp_Grooms.Text = "Grooms"
        tp_Officials.Text = "Officials"
        tp_AddInfo.Text = "Add. Info && Flag"
        ' Tab order follows these Add calls. tp_Unit's text comes from Comp.DisplayTypePlural, and
        ' DumpControlCoordinates identifies tabs by these exact texts.
        tc_SpreadSheetConfig.Controls.Add(tp_Unit)
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            tc_SpreadSheetConfig.Controls.Add(tp_Riders)
        End If
        tc_SpreadSheetConfig.Controls.Add(tp_Ponies)
        tc_SpreadSheetConfig.Controls.Add(tp_Trainer)
        tc_SpreadSheetConfig.Controls.Add(tp_Guardians)
        tc_SpreadSheetConfig.Controls.Add(tp_Grooms)
        tc_SpreadSheetConfig.Controls.Add(tp_Officials)
        tc_SpreadSheetConfig.Controls.Add(tp_AddInfo)

        'Tab Size
        columnwidth = CInt(ClientRectangle.Width * 0.95 / tc_SpreadSheetConfig.TabPages.Count)
        columnheight = 50
        ' The width computed just before shares 95% of the client width among the tabs. 1600
        ' pixels over 7 tabs (Ind) gives CInt(217.14) = 217, and over 8 tabs (Pair, Team) gives
        ' 190. Fixed size mode makes every header that width, which DumpControlCoordinates relies
        ' on to find tab centres.
        tc_SpreadSheetConfig.SizeMode = TabSizeMode.Fixed
        tc_SpreadSheetConfig.ItemSize = New System.Drawing.Size(columnwidth, columnheight)
        ' The control is exactly as wide as its headers plus 3 pixels, for example 217 * 7 + 3 =
        ' 1522.
        tc_SpreadSheetConfig.Width = tc_SpreadSheetConfig.ItemSize.Width * tc_SpreadSheetConfig.TabPages.Count + 3
        ' The control fills downward, leaving 2.5% of the client height free below it. With a
        ' height of 1000 and the control at Y 400, this gives 1000 - 400 - 25 = 575.
        tc_SpreadSheetConfig.Height = ClientRectangle.Height - tc_SpreadSheetConfig.Location.Y - CInt(ClientRectangle.Height * (1 - 0.975))
        'Essential fopr this routine to work:
        'Note Object Sizes
        tp_Unit.AutoScroll = True
        tp_Riders.AutoScroll = True
        tp_Ponies.AutoScroll = True
        tp_Trainer.AutoScroll = True
        tp_Guardians.AutoScroll = True
        tp_Grooms.AutoScroll = True
        tp_Officials.AutoScroll = True
        tp_AddInfo.AutoScroll = True

        'UNIT DETAILS INFO
        'Information Type
        Dim fnt_ColumnTitle As New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        Dim fnt_InfoTypeheading As New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        Dim fnt_InfoType As New Font("Arial", 16, FontStyle.Bold Or FontStyle.Italic)
        Dim fnt_ColLetterHeading As New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        Dim fnt_ColLetter As New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)

        ' Column headings read "Columns" for Pair and Team because each information type there has
        ' one column per rider.
        Dim ColumnText As String
        ColumnText = "Column"
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            ColumnText = ColumnText & "s"
        End If

        'UNIT DETAILS INFO
        'Information Type
        'For each line, the Label(InfoType) and Label(ColLetters) are in pairs
        'There is a blank line between each 'pair'.
        columnheight = 60
        ' For Ind the unit tab carries three blocks: name, colour, club and licence at X 30; age,
        ' height and weight at X 400; phone and email at X 800. Each block has headings at Y 20
        ' and rows at Y 60, 100, 140 and 180, with combos 170 pixels right of their checkboxes.
        If Comp.Type = "Ind" Then
            '
            'X coord for Label InfoType && Label Column Letters)
            spacing1 = 30
            'x coord for CheckBox && ComboBox
            spacing2 = 170
            'Y coord for Label(InfoType) && CheckBox
            'Y coord for Lable(ColLetter) && ComboBox
            spacing3 = 20
            'Blank line
            resizefont = 40
            'UNIT COLOR
            'Info Type (Line 1 of 2)
            CreateLabel(tp_Unit, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, spacing3)
            ' lbl_InfoType2 and lbl_ColLetter2 are reassigned by every heading call, so the fields
            ' reference only the latest heading. The earlier headings stay on their tab pages.
            CreateLabel(tp_Unit, lbl_ColLetter2, ColumnText, fnt_InfoTypeheading, spacing1 + spacing2 - 10, spacing3)
            spacing3 = spacing3 + 40
            'CheckBox && ComboBox UNNAME (Line 2 of 2)
            CreateCheckBox(tp_Unit, chbox_UnitName, "chbox_UnitName", "111", "Name:", fnt_ColLetterHeading, spacing1, spacing3)
            'CheckBox && ComboBox UNIT COLOUR(Line 2 of 2)
            CreateCheckBox(tp_Unit, chbox_UnitColor, "chbox_UnitColor", "121", "Riding Colour:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont)
            'CheckBox && ComboBox UNIT CLUB(Line 2 of 2)
            CreateCheckBox(tp_Unit, chbox_UnitClub, "chbox_UnitClub", "131", "Club:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont + resizefont)
            'CheckBox && ComboBox RIDER LICENCE
            CreateCheckBox(tp_Unit, chbox_RiderLicence, "chbox_RiderLicence", "141", "Licence:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont + resizefont + resizefont)

            'Combo box for Info Type (Line 1 of 2)
            CreateComboBox(tp_Unit, cbox_UnitName, "cbox_UnitName", "111", fnt_ColLetter, spacing1 + spacing2, spacing3)
            CreateComboBox(tp_Unit, cbox_UnitColor, "cbox_UnitColor", "121", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont)
            CreateComboBox(tp_Unit, cbox_UnitClub, "cbox_UnitClub", "131", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont + resizefont)
            ' The licence combo goes into slot 1 of the rider array, where the Ind branches of
            ' Shown, Save and the coordinate dump look for it.
            CreateComboBox(tp_Unit, cbox_RiderLicence(1), "cbox_RiderLicence(1)", "141", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont + resizefont + resizefont)

            'Rider Age and Height

            spacing1 = 400
            ' Resetting Y to 20 lines the second block up with the first.
            spacing3 = 20
            'Label 1 of 2 lines
            CreateLabel(tp_Unit, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, spacing3)
            CreateLabel(tp_Unit, lbl_ColLetter2, ColumnText, fnt_InfoTypeheading, spacing1 + spacing2 - 10, spacing3)
            'Label 2 of 2 lines
            spacing3 = spacing3 + 40
            CreateCheckBox(tp_Unit, chbox_RiderAge, "chbox_RiderAge", "151", "Age:", fnt_ColLetterHeading, spacing1, spacing3)
            CreateCheckBox(tp_Unit, chbox_RiderHeight, "chbox_RiderHeight", "161", "Height:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont)
            CreateCheckBox(tp_Unit, chbox_RiderWeight, "chbox_RiderWeight", "171", "Weight:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont + resizefont)

            'Combo box for Info Type (Line 1 of 2)
            CreateComboBox(tp_Unit, cbox_RiderAge(1), "cbox_RiderAge(1)", "151", fnt_ColLetter, spacing1 + spacing2, spacing3)
            CreateComboBox(tp_Unit, cbox_RiderHeight(1), "cbox_RiderHeight(1)", "161", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont)
            CreateComboBox(tp_Unit, cbox_RiderWeight(1), "cbox_RiderWeight(1)", "171", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont + resizefont)

            'Unit Contact Info

            spacing1 = 800
            spacing3 = 20
            'Label 1 of 2 lines
            CreateLabel(tp_Unit, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, spacing3)
            CreateLabel(tp_Unit, lbl_ColLetter2, ColumnText, fnt_InfoTypeheading, spacing1 + spacing2 - 10, spacing3)
            'Label 2 of 2 lines
            spacing3 = spacing3 + 40
            CreateCheckBox(tp_Unit, chbox_UnitPhone, "chbox_UnitPhone", "181", "Phone:", fnt_ColLetterHeading, spacing1, spacing3)
            CreateCheckBox(tp_Unit, chbox_UnitEmail, "chbox_UnitEmail", "191", "Email:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont)
            'Combo box for Info Type (Line 1 of 2)
            CreateComboBox(tp_Unit, cbox_UnitPhone, "cbox_UnitPhone", "181", fnt_ColLetter, spacing1 + spacing2, spacing3)
            CreateComboBox(tp_Unit, cbox_UnitEmail, "cbox_UnitEmail", "191", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont)
        End If

        ' For Pair and Team the unit tab holds only the unit-level fields, in two blocks at X 100
        ' and X 600. Rider details move to their own tab.
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            'available width
            spacing1 = 100
            spacing2 = 170
            'Vertical spacing
            spacing3 = 20
            resizefont = 40
            'UNIT DETAILS INFO
            'Information Type
            'For each line, the Label(InfoType) and Label(ColLetters) are in pairs
            'There is a blank line between each 'pair'.
            'X coord for Label InfoType && Label Column Letters)
            'x coord for CheckBox && ComboBox
            'Y coord for Label(InfoType) && CheckBox
            'Y coord for Lable(ColLetter) && ComboBox
            'Blank line
            'UNIT NAME
            'Info Type (Line 1 of 2)
            CreateLabel(tp_Unit, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, spacing3)
            CreateLabel(tp_Unit, lbl_ColLetter2, ColumnText, fnt_InfoTypeheading, spacing1 + spacing2 - 10, spacing3)
            spacing3 = spacing3 + 40
            'CheckBox && ComboBox UNNAME (Line 2 of 2)
            CreateCheckBox(tp_Unit, chbox_UnitName, "chbox_UnitName", "111", "Name:", fnt_ColLetterHeading, spacing1, spacing3)
            'CheckBox && ComboBox UNIT COLOUR(Line 2 of 2)
            CreateCheckBox(tp_Unit, chbox_UnitColor, "chbox_UnitColor", "121", "Riding Colour:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont)
            'CheckBox && ComboBox UNIT CLUB(Line 2 of 2)
            CreateCheckBox(tp_Unit, chbox_UnitClub, "chbox_UnitClub", "131", "Club:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont + resizefont)

            'Combo box for Info Type (Line 1 of 2)
            CreateComboBox(tp_Unit, cbox_UnitName, "cbox_UnitName", "111", fnt_ColLetter, spacing1 + spacing2, spacing3)
            CreateComboBox(tp_Unit, cbox_UnitColor, "cbox_UnitColor", "121", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont)
            CreateComboBox(tp_Unit, cbox_UnitClub, "cbox_UnitClub", "131", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont + resizefont)

            'Unit Contact Info
            spacing1 = 600
            spacing3 = 20
            'Label 1 of 2 lines
            CreateLabel(tp_Unit, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, spacing3)
            CreateLabel(tp_Unit, lbl_ColLetter2, ColumnText, fnt_InfoTypeheading, spacing1 + spacing2 - 10, spacing3)
            'Label 2 of 2 lines
            spacing3 = spacing3 + 40
            CreateCheckBox(tp_Unit, chbox_UnitPhone, "chbox_UnitPhone", "141", "Phone:", fnt_ColLetterHeading, spacing1, spacing3)
            CreateCheckBox(tp_Unit, chbox_UnitEmail, "chbox_UnitEmail", "151", "Email:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont)
            'Combo box for Info Type (Line 1 of 2)
            CreateComboBox(tp_Unit, cbox_UnitPhone, "cbox_UnitPhone", "141", fnt_ColLetter, spacing1 + spacing2, spacing3)
            CreateComboBox(tp_Unit, cbox_UnitEmail, "cbox_UnitEmail", "151", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont)
        End If
        'END of UNIT DETAILS INFO

        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            'RIDER DETAILS INFO
            'NOTE: 'Info Type' is 1 x Label (over 2 lines) because it applies to everyone
            'Each 'Rider' has its own label
            'Each 'Info Type' has its own CheckBoxes && ComboBoxes
            spacing1 = 30
            spacing2 = 60
            ' In the per-rider grids spacing2 is a fixed gap and spacing3 the X step per rider, so
            ' rider i's combo sits at 30 + 60 + 80 * i. That gives 170 for rider 1 and 490 for
            ' rider 5.
            spacing3 = 80
            'Vertical spacing between rows
            crrnt_y = 20
            resizefont = 40
            CreateLabel(tp_Riders, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, crrnt_y)
            ' The column heading starts at 30 + 60 + 80 - 10 = 160, just left of rider 1's combo
            ' at 170.
            CreateLabel(tp_Riders, lbl_ColLetter2, ColumnText, fnt_InfoTypeheading, spacing1 + spacing2 + spacing3 - 10, crrnt_y)
            crrnt_y = crrnt_y + resizefont
            'Create Labels for each of the 6 Riders in the Unit - there are a maximum of 6 riders per Unit
            For i As Integer = 1 To Comp.NumRidersInUnit
                ' The rider heading labels share the X of the combos below them, so column i lines
                ' up with rider i. Rows then follow at Y 80, 120, 160 and 200.
                CreateLabel(tp_Riders, lbl_Rider(i), "Rider " & i, fnt_ColumnTitle, spacing1 + spacing2 + (i * spacing3), crrnt_y)
            Next
            'RIDER DETAILS INFO
            'Blank line
            crrnt_y = crrnt_y + 20
            'Rider Name
            CreateCheckBox(tp_Riders, chbox_RiderName, "chbox_RiderName", "211", "Name:", fnt_ColLetterHeading, spacing1, crrnt_y)
            'Create ComboBoxes for the Riders' Name
            For i As Integer = 1 To Comp.NumRidersInUnit
                ' Each rider combo gets its own id ending in the rider number, so a letter chosen
                ' for rider 2's name is stored under "212".
                CreateComboBox(tp_Riders, cbox_RiderName(i), "cbox_RiderName(" & i & ")", "21" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
            Next
            'RIDER DETAILS INFO
            'Club
            crrnt_y = crrnt_y + resizefont
            CreateCheckBox(tp_Riders, chbox_RiderClub, "chbox_RiderClub", "221", "Club:", fnt_ColLetterHeading, spacing1, crrnt_y)
            'Create ComboBoxes for the Riders' Club
            For i As Integer = 1 To Comp.NumRidersInUnit
                CreateComboBox(tp_Riders, cbox_RiderClub(i), "cbox_RiderClub(" & i & ")", "22" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
            Next
            '
            'Rider Licence
            crrnt_y = crrnt_y + resizefont
            CreateCheckBox(tp_Riders, chbox_RiderLicence, "chbox_RiderLicence", "231", "Licence:", fnt_ColLetterHeading, spacing1, crrnt_y)
            'Create ComboBoxes for the Riders' Licence
            For i As Integer = 1 To Comp.NumRidersInUnit
                CreateComboBox(tp_Riders, cbox_RiderLicence(i), "cbox_RiderLicence(" & i & ")", "23" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
            Next
            '
            'Rider Age
            crrnt_y = crrnt_y + resizefont
            CreateCheckBox(tp_Riders, chbox_RiderAge, "chbox_RiderAge", "241", "Age:", fnt_ColLetterHeading, spacing1, crrnt_y)
            'Create ComboBoxes for the Riders' Age
            For i As Integer = 1 To Comp.NumRidersInUnit
                CreateComboBox(tp_Riders, cbox_RiderAge(i), "cbox_RiderAge(" & i & ")", "24" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
            Next
            '
            '
            spacing1 = spacing1 + spacing2 + (5 * spacing3) + 100
            'Vertical spacing between rows
            crrnt_y = 20
            ' The second block starts at 30 + 60 + 5 * 80 + 100 = 590, an offset that always
            ' leaves room for five rider columns whatever Comp.NumRidersInUnit is. Its combos sit
            ' at 650 + 80 * i.
            CreateLabel(tp_Riders, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, crrnt_y)
            CreateLabel(tp_Riders, lbl_ColLetter2, ColumnText, fnt_InfoTypeheading, spacing1 + spacing2 + spacing3 - 10, crrnt_y)
            crrnt_y = crrnt_y + resizefont
            'Create Labels for each of the 6 Riders in the Unit - there are a maximum of 6 riders per Unit
            For i As Integer = 1 To Comp.NumRidersInUnit
                CreateLabel(tp_Riders, lbl_Rider(i), "Rider " & i, fnt_ColumnTitle, spacing1 + spacing2 + (i * spacing3), crrnt_y)
            Next
            'RIDER DETAILS INFO
            'Blank line
            crrnt_y = crrnt_y + 20
            '
            'Rider Phone No
            CreateCheckBox(tp_Riders, chbox_RiderPhone, "chbox_RiderPhone", "251", "Phone:", fnt_ColLetterHeading, spacing1, crrnt_y)
            For i As Integer = 1 To Comp.NumRidersInUnit
                CreateComboBox(tp_Riders, cbox_RiderPhone(i), "cbox_RiderPhone(" & i & ")", "25" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
            Next
            '
            'Rider email
            crrnt_y = crrnt_y + resizefont
            CreateCheckBox(tp_Riders, chbox_RiderEmail, "chbox_RiderEmail", "261", "Email:", fnt_ColLetterHeading, spacing1, crrnt_y)
            For i As Integer = 1 To Comp.NumRidersInUnit
                CreateComboBox(tp_Riders, cbox_RiderEmail(i), "cbox_RiderEmail(" & i & ")", "26" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
            Next
            '
            'Rider Height in Breeches
            crrnt_y = crrnt_y + resizefont
            CreateCheckBox(tp_Riders, chbox_RiderHeight, "chbox_RiderHeight", "271", "Height:", fnt_ColLetterHeading, spacing1, crrnt_y)
            For i As Integer = 1 To Comp.NumRidersInUnit
                CreateComboBox(tp_Riders, cbox_RiderHeight(i), "cbox_RiderHeight(" & i & ")", "27" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
            Next
            '
            'Rider Weight 
            crrnt_y = crrnt_y + resizefont
            CreateCheckBox(tp_Riders, chbox_RiderWeight, "chbox_RiderWeight", "281", "Weight:", fnt_ColLetterHeading, spacing1, crrnt_y)
            For i As Integer = 1 To Comp.NumRidersInUnit
                CreateComboBox(tp_Riders, cbox_RiderWeight(i), "cbox_RiderWeight(" & i & ")", "28" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
            Next
        End If
        'END of RIDER DETAILS INFO
        '
        'PONIES

        spacing1 = 30
        ' Ponies reuse the rider-grid spacing, with the name, licence and age block at X 30 and
        ' height, gender and owner at X 590.
        spacing2 = 60
        spacing3 = 80
        'Vertical spacing between rows
        crrnt_y = 20
        resizefont = 40
        CreateLabel(tp_Ponies, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, crrnt_y)
        CreateLabel(tp_Ponies, lbl_ColLetter3, ColumnText, fnt_InfoTypeheading, spacing1 + spacing2 + spacing3 - 10, crrnt_y)
        crrnt_y = crrnt_y + resizefont
        ' For Ind there are no numbered column headings and no extra blank line, so the first row
        ' sits at Y 60 instead of 80.
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            'Create Table of Pony names
            For i As Integer = 1 To Comp.NumRidersInUnit
                CreateLabel(tp_Ponies, lbl_Rider(i), "Pony " & i, fnt_ColumnTitle, spacing1 + spacing2 + (i * spacing3), crrnt_y)
            Next
            'Blank line
            crrnt_y = crrnt_y + 20
        End If
        '
        'PONY NAME
        '
        'chbox_PonyName + cbox_PonyName(i)
        'Pony Info Type NAME
        CreateCheckBox(tp_Ponies, chbox_PonyName, "chbox_PonyName", "311", "Name:", fnt_ColLetterHeading, spacing1, crrnt_y)
        'Pony Name ComboBoxes
        For i As Integer = 1 To Comp.NumRidersInUnit
            CreateComboBox(tp_Ponies, cbox_PonyName(i), "cbox_PonyName(" & i & ")", "31" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
        Next
        '
        'PONY LICENCE!!THIS IS PER RIDER
        '
        'chbox_PonyLicence + cbox_PonyLicence(i)
        crrnt_y = crrnt_y + resizefont
        'Pony Info Type LICENCE
        CreateCheckBox(tp_Ponies, chbox_PonyLicence, "chbox_PonyLicence", "321", "Licence:", fnt_ColLetterHeading, spacing1, crrnt_y)
        'Pony LICENCE ComboBoxes
        For i As Integer = 1 To Comp.NumRidersInUnit
            CreateComboBox(tp_Ponies, cbox_PonyLicence(i), "cbox_PonyLicence(" & i & ")", "32" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
        Next
        '
        'Pony Age
        '
        'chbox_PonyAge + cbox_PonyAge(i)
        crrnt_y = crrnt_y + resizefont
        'Pony Info Type AGE
        CreateCheckBox(tp_Ponies, chbox_PonyAge, "chbox_PonyAge", "331", "Age:", fnt_ColLetterHeading, spacing1, crrnt_y)
        'Pony AGE ComboBoxes
        For i As Integer = 1 To Comp.NumRidersInUnit
            CreateComboBox(tp_Ponies, cbox_PonyAge(i), "cbox_PonyAge(" & i & ")", "33" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
        Next
        '
        'PONIES NAMES
        'Change X starting coordinate for Pony Info (height, gender, owner)
        '
        spacing1 = spacing1 + spacing2 + (5 * spacing3) + 100
        'Vertical spacing between rows
        crrnt_y = 20
        CreateLabel(tp_Ponies, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, crrnt_y)
        CreateLabel(tp_Ponies, lbl_ColLetter2, ColumnText, fnt_InfoTypeheading, spacing1 + spacing2 + spacing3 - 10, crrnt_y)
        crrnt_y = crrnt_y + resizefont
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            'Create Table of Pony names
            For i4 As Integer = 1 To Comp.NumRidersInUnit
                CreateLabel(tp_Ponies, lbl_Rider(i4), "Pony " & i4, fnt_ColumnTitle, spacing1 + spacing2 + (i4 * spacing3), crrnt_y)
            Next
            'Blank line
            crrnt_y = crrnt_y + 20
        End If

        'Pony Height
        '
        'chbox_PonyHeight + cbox_PonyHeight(i)
        CreateCheckBox(tp_Ponies, chbox_PonyHeight, "chbox_PonyHeight", "341", "Height:", fnt_ColLetterHeading, spacing1, crrnt_y)
        'Pony Height ComboBoxes
        For i As Integer = 1 To Comp.NumRidersInUnit
            CreateComboBox(tp_Ponies, cbox_PonyHeight(i), "cbox_PonyHeight(" & i & ")", "34" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
        Next
        '
        'Pony Sex
        '
        'chbox_PonySex + cbox_PonySex(i)
        crrnt_y = crrnt_y + resizefont
        'Pony Info Type
        CreateCheckBox(tp_Ponies, chbox_PonySex, "chbox_PonySex", "351", "Gender:", fnt_ColLetterHeading, spacing1, crrnt_y)
        'Pony SEX ComboBoxes
        For i As Integer = 1 To Comp.NumRidersInUnit
            CreateComboBox(tp_Ponies, cbox_PonySex(i), "cbox_PonySex(" & i & ")", "35" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
        Next
        '
        'Pony OWNER
        '
        'chbox_PonyOwner + cbox_PonyOwner(i)
        crrnt_y = crrnt_y + resizefont
        'Pony Info Type OWNER
        CreateCheckBox(tp_Ponies, chbox_PonyOwner, "chbox_PonyOwner", "361", "Owner:", fnt_ColLetterHeading, spacing1, crrnt_y)
        'Pony OWNER ComboBoxes
        For i As Integer = 1 To Comp.NumRidersInUnit
            CreateComboBox(tp_Ponies, cbox_PonyOwner(i), "cbox_PonyOwner(" & i & ")", "36" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
        Next
        'END OF PONY DETAILS

        'HEAD COACH A.K.A. TRAINER'
        '
        spacing1 = 100
        ' The trainer has a single column per field, so the block uses plain X positions.
        ' Checkboxes sit at 100 and 600 with combos 150 pixels to their right, rows sit at Y 60,
        ' 100 and 140, and the heading always reads "Column".
        spacing2 = 150
        'Vertical spacing
        spacing3 = 20
        resizefont = 40
        'Trainer's NAME
        'Trainer Name InfoType Label
        CreateLabel(tp_Trainer, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, spacing3)
        'Column Letter Label
        CreateLabel(tp_Trainer, lbl_ColLetter2, "Column", fnt_InfoTypeheading, spacing1 + spacing2 - 10, spacing3)
        'Trainer's Name
        spacing3 = spacing3 + 40
        'Trainer Name InfoType CheckBox
        CreateCheckBox(tp_Trainer, chbox_TrainerName, "chbox_TrainerName", "411", "Name", fnt_ColLetterHeading, spacing1, spacing3)
        'Trainer Name ComboBox
        CreateComboBox(tp_Trainer, cbox_TrainerName, "cbox_TrainerName", "411", fnt_ColLetter, spacing1 + spacing2, spacing3)
        'Trainer Club
        'Trainer Club InfoType CheckBox
        CreateCheckBox(tp_Trainer, chbox_TrainerClub, "chbox_TrainerClub", "421", "Club", fnt_ColLetterHeading, spacing1, spacing3 + resizefont)
        'Trainer Club ComboBox
        CreateComboBox(tp_Trainer, cbox_TrainerClub, "cbox_TrainerClub", "421", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont)
        'Trainer Licence No
        'Trainer Licence InfoType CheckBox
        CreateCheckBox(tp_Trainer, chbox_TrainerLicence, "chbox_TrainerLicence", "431", "Licence", fnt_ColLetterHeading, spacing1, spacing3 + resizefont + resizefont)
        'Trainer Licence ComboBox
        CreateComboBox(tp_Trainer, cbox_TrainerLicence, "cbox_TrainerLicence", "431", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont + resizefont)
        '
        'Change X starting coordinate for the Trainer's Age && Contact Info
        '
        spacing1 = 600
        'Vertical spacing
        spacing3 = 20
        'Trainer Name InfoType Label
        CreateLabel(tp_Trainer, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, spacing3)
        'Column Letter Label
        CreateLabel(tp_Trainer, lbl_ColLetter2, "Column", fnt_InfoTypeheading, spacing1 + spacing2 - 10, spacing3)
        spacing3 = spacing3 + 40
        'Trainer Age
        'Trainer Age InfoType CheckBox
        CreateCheckBox(tp_Trainer, chbox_TrainerAge, "chbox_TrainerAge", "441", "Age", fnt_ColLetterHeading, spacing1, spacing3)
        'Trainer AgeComboBox
        CreateComboBox(tp_Trainer, cbox_TrainerAge, "cbox_TrainerAge", "441", fnt_ColLetter, spacing1 + spacing2, spacing3)
        'Trainer Phone
        'Trainer Phone InfoType CheckBox
        CreateCheckBox(tp_Trainer, chbox_TrainerPhone, "chbox_TrainerPhone", "451", "Phone", fnt_ColLetterHeading, spacing1, spacing3 + resizefont)
        'Trainer Phone ComboBox
        CreateComboBox(tp_Trainer, cbox_TrainerPhone, "cbox_TrainerPhone", "451", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont)
        'Trainer EMail
        'Trainer EMail InfoType CheckBox
        CreateCheckBox(tp_Trainer, chbox_TrainerEmail, "chbox_TrainerEmail", "461", "Email", fnt_ColLetterHeading, spacing1, spacing3 + resizefont + resizefont)
        'Trainer EMail ComboBox
        CreateComboBox(tp_Trainer, cbox_TrainerEmail, "cbox_TrainerEmail", "461", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont + resizefont)
        '
        'GUARDIANS i.e. PARENTS
        '
        spacing1 = 100
        spacing2 = 60
        ' Guardians, and grooms below, start at X 100 with a wider step of 90, so parent i's combo
        ' sits at 100 + 60 + 90 * i (250 for parent 1). Their headings start at Y 35.
        spacing3 = 90
        'Vertical spacing between rows
        crrnt_y = 35
        resizefont = 40
        CreateLabel(tp_Guardians, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, crrnt_y)
        CreateLabel(tp_Guardians, lbl_ColLetter3, ColumnText, fnt_InfoTypeheading, spacing1 + spacing2 + spacing3 - 10, crrnt_y)
        crrnt_y = crrnt_y + resizefont
        'Create Labels for each of the 6 Parents && Guardian in the Unit
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            For i As Integer = 1 To Comp.NumRidersInUnit
                CreateLabel(tp_Guardians, lbl_Rider(i), "Parent " & i, fnt_ColumnTitle, spacing1 + spacing2 + (i * spacing3), crrnt_y)
            Next
            crrnt_y = crrnt_y + 20
        End If
        'Guardian's name
        CreateCheckBox(tp_Guardians, chbox_GuardianName, "chbox_GuardianName", "511", "Name", fnt_ColLetterHeading, spacing1, crrnt_y)
        'Create ComboBoxes for the Guardians' Name
        For i As Integer = 1 To Comp.NumRidersInUnit
            CreateComboBox(tp_Guardians, cbox_GuardianName(i), "cbox_GuardianName(" & i & ")", "51" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
        Next
        'Guardian's Phone No
        crrnt_y = crrnt_y + resizefont
        'Parent Info Type PHONE
        CreateCheckBox(tp_Guardians, chbox_GuardianPhone, "chbox_GuardianPhone", "521", "Phone", fnt_ColLetterHeading, spacing1, crrnt_y)
        'Parent PHONE ComboBoxes
        For i As Integer = 1 To Comp.NumRidersInUnit
            CreateComboBox(tp_Guardians, cbox_GuardianPhone(i), "cbox_GuardianPhone(" & i & ")", "52" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
        Next
        'Guardian's email
        crrnt_y = crrnt_y + resizefont
        'Parent email
        CreateCheckBox(tp_Guardians, chbox_GuardianEmail, "chbox_GuardianEmail", "531", "Email", fnt_ColLetterHeading, spacing1, crrnt_y)
        'Parent email ComboBoxes
        For i As Integer = 1 To Comp.NumRidersInUnit
            CreateComboBox(tp_Guardians, cbox_GuardianEmail(i), "cbox_GuardianEmail(" & i & ")", "53" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
        Next
        '
        'GROOMS: who & contact info
        '
        spacing1 = 100
        spacing2 = 60
        spacing3 = 90
        'Vertical spacing between rows
        crrnt_y = 35
        resizefont = 40
        CreateLabel(tp_Grooms, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, crrnt_y)
        CreateLabel(tp_Grooms, lbl_ColLetter3, ColumnText, fnt_InfoTypeheading, spacing1 + spacing2 + spacing3 - 10, crrnt_y)
        crrnt_y = crrnt_y + resizefont
        'Create Labels for each of the 6 Grooms in the Unit
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            For i As Integer = 1 To Comp.NumRidersInUnit
                CreateLabel(tp_Grooms, lbl_Rider(i), "Groom " & i, fnt_ColumnTitle, spacing1 + spacing2 + (i * spacing3), crrnt_y)
            Next
            'Blank line
            crrnt_y = crrnt_y + 20
        End If
        'Grooms's name
        CreateCheckBox(tp_Grooms, chbox_GroomName, "chbox_GroomName", "611", "Name", fnt_ColLetterHeading, spacing1, crrnt_y)
        'Create ComboBoxes for the Grooms' Name
        For i As Integer = 1 To Comp.NumRidersInUnit
            CreateComboBox(tp_Grooms, cbox_GroomName(i), "cbox_GroomName(" & i & ")", "61" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
        Next
        'Groom's Phone No
        crrnt_y = crrnt_y + resizefont
        'Groom Info Type PHONE
        CreateCheckBox(tp_Grooms, chbox_GroomPhone, "chbox_GroomPhone", "621", "Phone", fnt_ColLetterHeading, spacing1, crrnt_y)
        'GROOM PHONE ComboBoxes
        For i As Integer = 1 To Comp.NumRidersInUnit
            CreateComboBox(tp_Grooms, cbox_GroomPhone(i), "cbox_GroomPhone(" & i & ")", "62" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
        Next
        'Groom's email
        crrnt_y = crrnt_y + resizefont
        'Groom email
        CreateCheckBox(tp_Grooms, chbox_GroomEmail, "chbox_GroomEmail", "631", "Email", fnt_ColLetterHeading, spacing1, crrnt_y)
        'Groom email ComboBoxes
        For i As Integer = 1 To Comp.NumRidersInUnit
            CreateComboBox(tp_Grooms, cbox_GroomEmail(i), "cbox_GroomEmail(" & i & ")", "63" & i, fnt_ColLetter, spacing1 + spacing2 + (i * spacing3), crrnt_y)
        Next
        '
        'OFFICIALS
        '
        ' ARENA PARTY
        'Arena Party is 1 x Label
        'Org Commitee Member 1
        'Org Commitee Member 2
        spacing1 = 50
        ' Officials are fixed people laid out in three blocks at X 50, 450 and 850, with combos
        ' 150 pixels right of their checkboxes. Each block has a title at Y 20, headings at Y 60,
        ' and four rows at Y 100, 140, 180 and 220.
        spacing2 = 150
        'Vertical spacing between rows
        spacing3 = 20
        resizefont = 40
        CreateLabel(tp_Officials, lbl_ArenaParty(1), "Arena Party", fnt_InfoType, spacing1 - 10, spacing3)
        spacing3 = spacing3 + resizefont
        CreateLabel(tp_Officials, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, spacing3)
        CreateLabel(tp_Officials, lbl_ColLetter2, "Column", fnt_InfoTypeheading, spacing1 + spacing2 - 10, spacing3)
        spacing3 = spacing3 + resizefont
        'Arena Party Name
        CreateCheckBox(tp_Officials, chbox_ArenaPartyName(1), "chbox_ArenaPartyName(1)", "711", "Name:", fnt_ColLetterHeading, spacing1, spacing3)
        CreateComboBox(tp_Officials, cbox_ArenaPartyName(1), "cbox_ArenaPartyName(1)", "711", fnt_ColLetter, spacing1 + spacing2, spacing3)
        'Arena Party Club
        CreateCheckBox(tp_Officials, chbox_ArenaPartyClub(1), "chbox_ArenaPartyClub(1)", "721", "Club:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont)
        CreateComboBox(tp_Officials, cbox_ArenaPartyClub(1), "cbox_ArenaPartyClub(1)", "721", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont)
        CreateCheckBox(tp_Officials, chbox_ArenaPartyName(2), "chbox_ArenaPartyName(2)", "731", "Name:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont + resizefont)
        CreateComboBox(tp_Officials, cbox_ArenaPartyName(2), "cbox_ArenaPartyName(2)", "731", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont + resizefont)
        CreateCheckBox(tp_Officials, chbox_ArenaPartyClub(2), "chbox_ArenaPartyClub(2)", "741", "Club:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont + resizefont + resizefont)
        CreateComboBox(tp_Officials, cbox_ArenaPartyClub(2), "cbox_ArenaPartyClub(2)", "741", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont + resizefont + resizefont)
        'END OF ARENA PARTY
        'ASSISTANT REFEREES 1 && 2
        'Assistant Referee 1   
        'Name
        'Club
        'Level
        'Age
        spacing1 = 450
        'Vertical spacing between rows
        spacing3 = 20
        CreateLabel(tp_Officials, lbl_AssRef(1), "Assistant Referee 1", fnt_InfoType, spacing1 - 10, spacing3)
        spacing3 = spacing3 + resizefont
        CreateLabel(tp_Officials, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, spacing3)
        CreateLabel(tp_Officials, lbl_ColLetter2, "Column", fnt_InfoTypeheading, spacing1 + spacing2 - 10, spacing3)
        spacing3 = spacing3 + resizefont
        CreateCheckBox(tp_Officials, chbox_AssRefName(1), "chbox_AssRefName(1)", "811", "Name:", fnt_ColLetterHeading, spacing1, spacing3)
        CreateComboBox(tp_Officials, cbox_AssRefName(1), "cbox_AssRefName(1)", "811", fnt_ColLetter, spacing1 + spacing2, spacing3)
        CreateCheckBox(tp_Officials, chbox_AssRefClub(1), "chbox_AssRefClub(1)", "821", "Club:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont)
        CreateComboBox(tp_Officials, cbox_AssRefClub(1), "cbox_AssRefClub(1)", "821", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont)
        CreateCheckBox(tp_Officials, chbox_AssRefLevel(1), "chbox_AssRefLevel(1)", "831", "Grade:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont + resizefont)
        CreateComboBox(tp_Officials, cbox_AssRefLevel(1), "cbox_AssRefLevel(1)", "831", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont + resizefont)
        CreateCheckBox(tp_Officials, chbox_AssRefAge(1), "chbox_AssRefAge(1)", "841", "Age:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont + resizefont + resizefont)
        CreateComboBox(tp_Officials, cbox_AssRefAge(1), "cbox_AssRefAge(1)", "841", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont + resizefont + resizefont)
        'Assistant Referee 2  
        'Name
        'Club
        'Level
        'Age
        spacing1 = 850
        'Vertical spacing between rows
        spacing3 = 20
        CreateLabel(tp_Officials, lbl_AssRef(2), "Assistant Referee 2", fnt_InfoType, spacing1 - 10, spacing3)
        spacing3 = spacing3 + resizefont
        CreateLabel(tp_Officials, lbl_InfoType2, "Info Type", fnt_InfoTypeheading, spacing1 - 10, spacing3)
        CreateLabel(tp_Officials, lbl_ColLetter2, "Column", fnt_InfoTypeheading, spacing1 + spacing2 - 10, spacing3)
        spacing3 = spacing3 + resizefont
        CreateCheckBox(tp_Officials, chbox_AssRefName(2), "chbox_AssRefName(2)", "851", "Name:", fnt_ColLetterHeading, spacing1, spacing3)
        CreateComboBox(tp_Officials, cbox_AssRefName(2), "cbox_AssRefName(2)", "851", fnt_ColLetter, spacing1 + spacing2, spacing3)
        CreateCheckBox(tp_Officials, chbox_AssRefClub(2), "chbox_AssRefClub(2)", "861", "Club:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont)
        CreateComboBox(tp_Officials, cbox_AssRefClub(2), "cbox_AssRefClub(2)", "861", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont)
        CreateCheckBox(tp_Officials, chbox_AssRefLevel(2), "chbox_AssRefLevel(2)", "871", "Grade:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont + resizefont)
        CreateComboBox(tp_Officials, cbox_AssRefLevel(2), "cbox_AssRefLevel(2)", "871", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont + resizefont)
        CreateCheckBox(tp_Officials, chbox_AssRefAge(2), "chbox_AssRefAge(2)", "881", "Age:", fnt_ColLetterHeading, spacing1, spacing3 + resizefont + resizefont + resizefont)
        CreateComboBox(tp_Officials, cbox_AssRefAge(2), "cbox_AssRefAge(2)", "881", fnt_ColLetter, spacing1 + spacing2, spacing3 + resizefont + resizefont + resizefont)

        '
        'ADD. INFO
        '
        'NATIONALITY && FLAG
        '
        spacing1 = 50
        ' Nationality sits at X 50 with its combo 300 pixels to the right, in rows at Y 100 and
        ' 150. Additional information sits at X 800 with its combo at X 1000.
        spacing2 = 300
        CreateLabel(tp_AddInfo, lbl_Nationality, "Nationality && Flag", fnt_InfoType, spacing1, 50)
        'Rider 1
        CreateCheckBox(tp_AddInfo, chbox_Nationality(1), "chbox_Nationality(1)", "911", "Name of Country", fnt_ColLetterHeading, spacing1, 100)
        CreateComboBox(tp_AddInfo, cbox_Nationality(1), "cbox_Nationality(1)", "911", fnt_ColLetter, spacing1 + spacing2, 100)
        ' For Pair the first nationality checkbox is relabelled for rider 1, and a second pair of
        ' controls is added for rider 2. No other type gets slot 2.
        If Comp.Type = "Pair" Then
            'Pair depends from which Country (National Flag) will be flying during the award ceremony.
            chbox_Nationality(1).Text = "Name of Country (Rider 1)"
            'Rider 2
            CreateCheckBox(tp_AddInfo, chbox_Nationality(2), "chbox_Nationality(2)", "921", "Name of Country (Rider 2)", fnt_ColLetterHeading, spacing1, 150)
            CreateComboBox(tp_AddInfo, cbox_Nationality(2), "cbox_Nationality(2)", "921", fnt_ColLetter, spacing1 + spacing2, 150)
        End If
        '
        'ADDITIONAL INFO
        spacing1 = 800
        spacing2 = 200
        CreateLabel(tp_AddInfo, lbl_AddInfo, "Additional Information", fnt_InfoType, spacing1, 50)
        CreateCheckBox(tp_AddInfo, chbox_AddInfo, "chbox_AddInfo", "931", "Additional Info", fnt_ColLetterHeading, spacing1, 100)
        CreateComboBox(tp_AddInfo, cbox_AddInfo, "cbox_AddInfo", "931", fnt_ColLetter, spacing1 + spacing2, 100)
    End Sub
    ''' <summary>
    ''' Creates a fresh label on each call and stores it in the caller's variable or array slot
    ''' through ByRef. Calling it twice with the same target leaves the first label on its page but
    ''' no longer referenced.
    ''' </summary>
    Private Sub CreateLabel(ByRef _tabPage As TabPage, ByRef _lbl As Label, _text As String, _font As Font, _x As Integer, _y As Integer)
        _lbl = New Label
        _lbl.Text = _text
        _lbl.Font = _font
        _lbl.AutoSize = True
        _lbl.ForeColor = Color.Blue
        _tabPage.Controls.Add(_lbl)
        _lbl.Location = New Point(_x, _y)
    End Sub
    ''' <summary>
    ''' Creates the checkbox and writes it back through ByRef. Name is what the coordinate dump
    ''' prints, and AccessibleName carries the id that the checked-changed handler reads to find its
    ''' combo boxes.
    ''' </summary>
    Private Sub CreateCheckBox(ByRef _tabPage As TabPage, ByRef _chbox As CheckBox, ByRef _name As String, _id As String, _text As String, _font As Font, _x As Integer, _y As Integer)
        _chbox = New CheckBox
        _chbox.Text = _text
        _chbox.Name = _name
        _chbox.AccessibleName = _id
        _chbox.Location = New Point(_x, _y)
        _chbox.Font = _font
        _chbox.AutoSize = True
        ' The handler is attached before the checkbox joins the page, and nothing here sets
        ' Checked, so creating the checkbox fires no event.
        AddHandler _chbox.CheckedChanged, AddressOf Handler_CheckBox_CheckedChanged
        _tabPage.Controls.Add(_chbox)
    End Sub

    ''' <summary>
    ''' Creates a hidden combo with a fixed list of column letters, tagged with its id in
    ''' AccessibleName. It appears only once its checkbox is checked.
    ''' </summary>
    Private Sub CreateComboBox(ByRef _tabPage As TabPage, ByRef _cbox As ComboBox, ByRef _name As String, _id As String, _font As Font, _x As Integer, _y As Integer)
        _cbox = New ComboBox
        _cbox.AccessibleName = _id
        _cbox.Name = _name
        _cbox.Location = New Point(_x, _y)
        _cbox.Font = _font
        _cbox.AutoSize = True
        _cbox.Width = 60
        _cbox.DropDownHeight = 300
        ' DropDownList limits the choice to the Letters entries, so a combo's Text is either a
        ' real column letter or the empty first entry, which means no column.
        _cbox.DropDownStyle = ComboBoxStyle.DropDownList
        ' The Letters index equals the column number: 0 is the empty entry, 1 to 26 are A to Z, 27
        ' is AA, and 156 is EZ, the last entry.
        For Each item As String In Me.Letters
            _cbox.Items.Add(item)
        Next
        ' The selection handler is attached after the items are added, and adding items selects
        ' nothing. A new combo therefore starts with empty Text and nothing recorded.
        AddHandler _cbox.SelectedIndexChanged, AddressOf Handler_ComboBox_SelectedIndexChanged
        _tabPage.Controls.Add(_cbox)
        ' The combo stays hidden until the checked-changed handler, directly or through a restore,
        ' makes it visible.
        _cbox.Visible = False
    End Sub
    Private Sub PopulateDropdown(ByRef comboBox As ComboBox)
        'Populate the dropdown with the column letters
        For Each item As String In Me.Letters
            comboBox.Items.Add(item)
        Next
    End Sub
    ''' <summary>
    ''' Shows or hides every combo whose id shares the sender's first two digits, and records
    ''' whether that information type is in use. Unchecking also resets each such combo to the empty
    ''' entry. That fires the selection handler, which clears the stored letter for that id in both
    ''' wrk_ColunmLetter and Comp.F3BulkReadConfig.
    ''' </summary>
    Private Sub Handler_CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim SenderCheckBox As CheckBox = DirectCast(sender, CheckBox)

        ' The first two id digits select the group and the information type. The third digit, the
        ' rider index, is left out so that one checkbox reaches every rider's combo.
        Dim CheckBoxID As String = SenderCheckBox.AccessibleName.Substring(0, 2)
        ' The full id, including the trailing 1 that every checkbox carries, is the index into
        ' wrk_DataType.
        Dim CheckBoxNO As String = SenderCheckBox.AccessibleName

        'The Name is mandatory and can't be deselected
        If CheckBoxID = CStr(11) AndAlso SenderCheckBox.CheckState = CheckState.Unchecked Then
            ' Rechecking from inside the handler fires it again with the box checked. That nested
            ' run shows the name combo and sets its flag before the message appears, and the outer
            ' run then stops.
            SenderCheckBox.Checked = True
            MessageBox.Show("The " & Comp.DisplayTypeSingel(False) & " Name is Mandentory and can't be deselected.", "Invalid Action", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Only tab pages added to tc_SpreadSheetConfig are searched, so for Ind the empty
        ' tp_Riders page is never visited.
        For Each currentControl In tc_SpreadSheetConfig.Controls
            If TypeOf currentControl Is TabPage Then
                For Each currentTabPageControl In CType(currentControl, Windows.Forms.TabPage).Controls
                    If TypeOf currentTabPageControl Is ComboBox Then
                        If CType(currentTabPageControl, ComboBox).AccessibleName.Substring(0, 2) = CheckBoxID Then

                            If SenderCheckBox.CheckState = CheckState.Checked Then
                                CType(currentTabPageControl, ComboBox).Visible = True
                                ' The same flag is written once per matching combo. For a rider
                                ' checkbox with three riders, wrk_DataType(211) is set three times
                                ' to the same value.
                                Me.wrk_DataType(CheckBoxNO) = True
                            Else
                                CType(currentTabPageControl, ComboBox).Visible = False
                                ' Index 0 is the empty Letters entry. Moving to it fires the
                                ' selection handler, which stores an empty letter for this combo's
                                ' id.
                                CType(currentTabPageControl, ComboBox).SelectedIndex = 0
                                Me.wrk_DataType(CheckBoxNO) = False
                            End If
                        End If
                    End If
                Next
            End If
        Next
        Exit Sub
    End Sub
    ''' <summary>
    ''' Records the chosen letter under the combo's id in both wrk_ColunmLetter and
    ''' Comp.F3BulkReadConfig as soon as the selection changes. The saved configuration is therefore
    ''' updated even if the dialog is later cancelled, and Shown reads it back on the next opening.
    ''' </summary>
    Private Sub Handler_ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim SenderComboBox As ComboBox = DirectCast(sender, ComboBox)
        Dim ComboBoxNO As String = SenderComboBox.AccessibleName
        If SenderComboBox.Text <> "" Then
            Me.wrk_ColunmLetter(ComboBoxNO) = SenderComboBox.Text
            Comp.F3BulkReadConfig(ComboBoxNO) = SenderComboBox.Text
        Else
            Me.wrk_ColunmLetter(ComboBoxNO) = ""
            Comp.F3BulkReadConfig(ComboBoxNO) = ""
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Validates in order and returns at the first blocking problem: a missing unit name letter,
    ''' Cancel on the missing-letters prompt, a letter used twice, or an invalid row choice. Only
    ''' after every check passes does it fill wrk_WhatRowsToRead and close with DialogResult.OK.
    ''' </summary>
    Private Sub btn_OKSave_Click(sender As Object, e As EventArgs) Handles btn_SaveClose.Click
        '
        'Minimum Data Have Been Entered Correctly
        'IF NOT THEN DO NOT ALLOW CLOSE FORM
        Dim Caption As String = Nothing
        Dim FirstPartOfMessage As String = Nothing
        Dim SecondPartOfMessage As String = Nothing
        Dim ThirdPartOfMessage As String = Nothing
        '
        'CHECK IF THE NAME LETTER FOR UNIT (rider) IS MISSING
        If cbox_UnitName.Text = "" Then
            ' The unit name is the one field that cannot be skipped. The checkbox handler already
            ' keeps its box checked, so only the letter can be missing.
            Caption = "Mandentory Information is Missing"
            FirstPartOfMessage = "The Column Letter for the " & Comp.DisplayTypeSingel(False) & " Name is missing." & vbCrLf & vbCrLf
            SecondPartOfMessage = "Please add the above information or Cancel reading from the Spread Sheet."
            MessageBox.Show(FirstPartOfMessage & SecondPartOfMessage, Caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        'CHECK IF OTHER INFO
        'Create Column Letters List && Check for missing Column Letters
        Dim MissingColLetters As Boolean = False
        ' Missing letters are gathered into one flag rather than reported one by one. They are
        ' checked only for ticked information types, and the user may accept them and carry on.
        If Comp.Type = "Ind" Then
            '
            'Unit Name has previously been checked and ward above.  So it is always filled in.
            'Only check for the presence of the Columm Letters for those Information Types which have been selected.
            If chbox_UnitColor.Checked AndAlso cbox_UnitColor.Text = "" Then
                MissingColLetters = True
            End If
            If chbox_UnitClub.Checked AndAlso cbox_UnitClub.Text = "" Then
                MissingColLetters = True
            End If
            If chbox_UnitPhone.Checked AndAlso cbox_UnitPhone.Text = "" Then
                MissingColLetters = True
            End If
            If chbox_UnitEmail.Checked AndAlso cbox_UnitEmail.Text = "" Then
                MissingColLetters = True
            End If
            'Licence is per rider
            If chbox_RiderLicence.Checked AndAlso cbox_RiderLicence(1).Text = "" Then
                ' For Ind the rider licence, age, height and weight live in slot 1 of the rider
                ' arrays on the unit tab.
                MissingColLetters = True
            End If
            'Age is per rider
            If chbox_RiderAge.Checked AndAlso cbox_RiderAge(1).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_RiderHeight.Checked AndAlso cbox_RiderHeight(1).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_RiderWeight.Checked AndAlso cbox_RiderWeight(1).Text = "" Then
                MissingColLetters = True
            End If
        End If
        ' For Pair and Team the unit tab has only colour, club, phone and email besides the name.
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            'Unit Name has previously been checked and ward above.  So it is always filled in.
            'Only check for the presence of the Columm Letters for those Information Types which have been selected.
            If chbox_UnitColor.Checked AndAlso cbox_UnitColor.Text = "" Then
                MissingColLetters = True
            End If
            If chbox_UnitClub.Checked AndAlso cbox_UnitClub.Text = "" Then
                MissingColLetters = True
            End If
            If chbox_UnitPhone.Checked AndAlso cbox_UnitPhone.Text = "" Then
                MissingColLetters = True
            End If
            If chbox_UnitEmail.Checked AndAlso cbox_UnitEmail.Text = "" Then
                MissingColLetters = True
            End If
        End If

        If Comp.Type = "Pair" Or Comp.Type = "Team" Then
            ' Every rider's combo is checked, so ticking Name with three riders requires three
            ' letters.
            For icNumRidersInUnit = 1 To Comp.NumRidersInUnit
                If chbox_RiderName.Checked AndAlso cbox_RiderName(icNumRidersInUnit).Text = "" Then
                    MissingColLetters = True
                End If
                If chbox_RiderClub.Checked AndAlso cbox_RiderClub(icNumRidersInUnit).Text = "" Then
                    MissingColLetters = True
                End If
                If chbox_RiderLicence.Checked AndAlso cbox_RiderLicence(icNumRidersInUnit).Text = "" Then
                    MissingColLetters = True
                End If
                If chbox_RiderAge.Checked AndAlso cbox_RiderAge(icNumRidersInUnit).Text = "" Then
                    MissingColLetters = True
                End If
                If chbox_RiderPhone.Checked AndAlso cbox_RiderPhone(icNumRidersInUnit).Text = "" Then
                    MissingColLetters = True
                End If
                If chbox_RiderEmail.Checked AndAlso cbox_RiderEmail(icNumRidersInUnit).Text = "" Then
                    MissingColLetters = True
                End If
                If chbox_RiderHeight.Checked AndAlso cbox_RiderHeight(icNumRidersInUnit).Text = "" Then
                    MissingColLetters = True
                End If
                If chbox_RiderWeight.Checked AndAlso cbox_RiderWeight(icNumRidersInUnit).Text = "" Then
                    MissingColLetters = True
                End If
            Next
        End If
        '
        'Head Coach a.k.a. Trainer
        If chbox_TrainerName.Checked AndAlso cbox_TrainerName.Text = "" Then
            MissingColLetters = True
        End If
        If chbox_TrainerClub.Checked AndAlso cbox_TrainerClub.Text = "" Then
            MissingColLetters = True
        End If
        If chbox_TrainerLicence.Checked AndAlso cbox_TrainerLicence.Text = "" Then
            MissingColLetters = True
        End If
        If chbox_TrainerAge.Checked AndAlso cbox_TrainerAge.Text = "" Then
            MissingColLetters = True
        End If
        If chbox_TrainerPhone.Checked AndAlso cbox_TrainerPhone.Text = "" Then
            MissingColLetters = True
        End If
        If chbox_TrainerEmail.Checked AndAlso cbox_TrainerEmail.Text = "" Then
            MissingColLetters = True
        End If
        'Ponies
        For i = 1 To Comp.NumRidersInUnit
            ' Ponies, guardians and grooms are checked per rider for every competition type.
            If chbox_PonyName.Checked AndAlso cbox_PonyName(i).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_PonyLicence.Checked AndAlso cbox_PonyLicence(i).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_PonyAge.Checked AndAlso cbox_PonyAge(i).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_PonyHeight.Checked AndAlso cbox_PonyHeight(i).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_PonySex.Checked AndAlso cbox_PonySex(i).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_PonyOwner.Checked AndAlso cbox_PonyOwner(i).Text = "" Then
                MissingColLetters = True
            End If
            'Guardians i.e. Parents
            If chbox_GuardianName.Checked AndAlso cbox_GuardianName(i).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_GuardianPhone.Checked AndAlso cbox_GuardianPhone(i).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_GuardianEmail.Checked AndAlso cbox_GuardianEmail(i).Text = "" Then
                MissingColLetters = True
            End If
            'Grooms
            If chbox_GroomName.Checked AndAlso cbox_GroomName(i).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_GroomPhone.Checked AndAlso cbox_GroomPhone(i).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_GroomEmail.Checked AndAlso cbox_GroomEmail(i).Text = "" Then
                MissingColLetters = True
            End If
        Next
        'Arena Party
        'Org Commitee
        For i = 1 To 2
            ' Both arena party members and both assistant referees are covered by this one loop
            ' over slots 1 and 2.
            If chbox_ArenaPartyName(i).Checked AndAlso cbox_ArenaPartyName(i).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_ArenaPartyClub(i).Checked AndAlso cbox_ArenaPartyClub(i).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_AssRefName(i).Checked AndAlso cbox_AssRefName(i).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_AssRefClub(i).Checked AndAlso cbox_AssRefClub(i).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_AssRefLevel(i).Checked AndAlso cbox_AssRefLevel(i).Text = "" Then
                MissingColLetters = True
            End If
            If chbox_AssRefAge(i).Checked AndAlso cbox_AssRefAge(i).Text = "" Then
                MissingColLetters = True
            End If
        Next
        'Add.Info && Flag
        If chbox_AddInfo.Checked AndAlso cbox_AddInfo.Text = "" Then
            MissingColLetters = True
        End If
        If chbox_Nationality(1).Checked AndAlso cbox_Nationality(1).Text = "" Then
            MissingColLetters = True
        End If
        ' Nationality 2 exists only for Pair, so it is tested only then.
        If Comp.Type = "Pair" Then
            If chbox_Nationality(2).Checked AndAlso cbox_Nationality(2).Text = "" Then
                MissingColLetters = True
            End If
        End If
        If MissingColLetters = True Then
            Caption = "Column Letters are Missing"
            FirstPartOfMessage = "One or more Column Letters are missing." & vbCrLf & vbCrLf
            SecondPartOfMessage = "Press OK to ignore them and only use those that are specified." & vbCrLf & vbCrLf
            ThirdPartOfMessage = "Press Cancel to return and correct the missing Column Letters."
            ' OK carries on using only the letters given. Cancel returns to the form with nothing
            ' written to wrk_WhatRowsToRead.
            Dim msg_Clear As DialogResult = MessageBox.Show(FirstPartOfMessage & SecondPartOfMessage & ThirdPartOfMessage, Caption, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
            'Variable msg_clear is the outcome from clicking OK or Cancel from the MessageBox( which is a dialog).
            'If you select OKCancel then you get ONLY 2 choices
            If msg_Clear = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If
        '
        'Create concatenated lists
        'The following loop iterates through all of the controls in a tab
        'and populates the ColLetters List
        Dim ListToTest As New List(Of String)
        ' Collects the Text of every combo on every tab page, including combos of unticked types.
        ' Those hold empty text, since they were never set or were reset when hidden.
        For Each Tab As Control In tp_Unit.Controls
            If TypeOf Tab Is ComboBox Then
                ListToTest.Add(DirectCast(Tab, ComboBox).Text)
            End If
        Next
        ' For Ind tp_Riders holds no controls, so this loop adds nothing.
        For Each Tab As Control In tp_Riders.Controls
            If TypeOf Tab Is ComboBox Then
                ListToTest.Add(DirectCast(Tab, ComboBox).Text)
            End If
        Next
        For Each Tab As Control In tp_Trainer.Controls
            If TypeOf Tab Is ComboBox Then
                ListToTest.Add(DirectCast(Tab, ComboBox).Text)
            End If
        Next
        For Each Tab As Control In tp_Ponies.Controls
            If TypeOf Tab Is ComboBox Then
                ListToTest.Add(DirectCast(Tab, ComboBox).Text)
            End If
        Next
        For Each Tab As Control In tp_Guardians.Controls
            If TypeOf Tab Is ComboBox Then
                ListToTest.Add(DirectCast(Tab, ComboBox).Text)
            End If
        Next
        For Each Tab As Control In tp_Grooms.Controls
            If TypeOf Tab Is ComboBox Then
                ListToTest.Add(DirectCast(Tab, ComboBox).Text)
            End If
        Next
        For Each Tab As Control In tp_Officials.Controls
            If TypeOf Tab Is ComboBox Then
                ListToTest.Add(DirectCast(Tab, ComboBox).Text)
            End If
        Next
        For Each Tab As Control In tp_AddInfo.Controls
            If TypeOf Tab Is ComboBox Then
                ListToTest.Add(DirectCast(Tab, ComboBox).Text)
            End If
        Next
        '
        'Combo boxes whose Information Type is not selected have no Column Letter.
        'We must eliminate all Column Letters == ""
        Dim ListToTestMinusBlanks As New List(Of String)
        ' Empty entries are dropped so that unused combos do not count as duplicates of each
        ' other.
        For Each item As String In ListToTest
            If item <> "" Then
                ListToTestMinusBlanks.Add(item)
            End If
        Next
        '
        'Eliminate duplicates.  If there are duplicates then they are caught here
        Dim UniqueListToTest As List(Of String) = ListToTestMinusBlanks.Distinct().ToList()
        ' If Distinct shortens the list, some letter appears more than once. For example, unit
        ' name A and club A give two entries against one unique letter, and Save is refused.
        ' Ticked types left empty after OK on the prompt are excluded here too.
        If ListToTestMinusBlanks.Count <> UniqueListToTest.Count Then
            Caption = "Columns are not Unique"
            FirstPartOfMessage = "One or more Column Letters have been specified more than once." & vbCrLf & vbCrLf
            SecondPartOfMessage = "Please correct the Column Letters before continuing."
            MessageBox.Show(FirstPartOfMessage & SecondPartOfMessage, Caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        '
        'WHAT ROWS TO READ
        If rbtn_ReadUntilEmpty.Checked = True Then
            ' Mode 1 stores 1 in index 1 and the header checkbox as 1 or 0 in index 2. Index 3 is
            ' not written in this mode.
            Me.wrk_WhatRowsToRead(1) = 1
            If chbox_UseHeader.Checked = True Then
                Me.wrk_WhatRowsToRead(2) = 1
            Else
                Me.wrk_WhatRowsToRead(2) = 0
            End If

        ElseIf rbtn_ReadTheseLines.Checked = True Then
            Me.wrk_WhatRowsToRead(1) = 2
            ' Both bounds must pass IsNumeric and From must not exceed To. From 5 and To 3 fails
            ' the second test and gets the same message as an empty box. A decimal such as 2.5
            ' passes IsNumeric and is rounded by CInt to 2.
            If IsNumeric(tbox_RowFrom.Text) And IsNumeric(tbox_RowTo.Text) Then
                If CInt(tbox_RowFrom.Text) <= CInt(tbox_RowTo.Text) Then
                    Me.wrk_WhatRowsToRead(2) = CInt(tbox_RowFrom.Text)
                    Me.wrk_WhatRowsToRead(3) = CInt(tbox_RowTo.Text)
                Else
                    Caption = "Rows are not Specified"
                    FirstPartOfMessage = "Either 'From Row' or 'To Row' is missing." & vbCrLf & vbCrLf
                    SecondPartOfMessage = "Please specify what Rows in the Spread Sheet to read."
                    MessageBox.Show(FirstPartOfMessage & SecondPartOfMessage, Caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Else
                Caption = "Rows are not Specified"
                FirstPartOfMessage = "Either 'From Row' or 'To Row' is missing." & vbCrLf & vbCrLf
                SecondPartOfMessage = "Please specify what Rows in the Spread Sheet to read."
                MessageBox.Show(FirstPartOfMessage & SecondPartOfMessage, Caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

        Else
            Caption = "Rows are not Specified"
            FirstPartOfMessage = "Please specify what Rows to read in the Spread Sheet."
            ' SecondPartOfMessage is still Nothing on this path, and & treats it as empty, so only
            ' the first sentence is shown.
            MessageBox.Show(FirstPartOfMessage & SecondPartOfMessage, Caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' The dialog returns OK to whoever showed it only on this path, after all checks have
        ' passed.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    ''' <summary>
    ''' Cancel writes nothing further. Letters already chosen were stored in Comp.F3BulkReadConfig
    ''' and the shared arrays by the selection handler, and they are not rolled back here.
    ''' </summary>
    Private Sub btn_CancelClose_Click(sender As Object, e As EventArgs) Handles btn_CancelClose.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the screen coordinates of the row boxes, every tab header, and the controls on the
    ''' current tab to a fixed file, one line per control, for automated UI tests. It does nothing
    ''' unless tpAutoTest is set. Each line holds the name padded or cut to 70 characters, the X
    ''' padded to 10, then the Y.
    ''' </summary>
    Private Sub DumpControlCoordinates()
        If tpAutoTest = False Then Exit Sub
        Dim ScreenPosition As Point
        Dim ScreenX, ScreenY As Integer
        Dim WriteLine As String = Nothing

        'File D:\AutoTestTemp\ControlCoordinatesFormTPI.txt is referred to in the Macro AutoTest procedure.
        'It is also the possible to compare controls in the macro with those produced by this routine.
        Using sw = New System.IO.StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormTPI.txt")
            ' i counts tabs from 1 and is used to compute each header centre.
            Dim i As Integer = 1

            ' Row boxes are reported at their centres. Width / 2 is a Double, converted to Integer
            ' under Option Strict Off with banker's rounding, so a 75-pixel box gives 37.5, which
            ' becomes 38.
            ScreenPosition = New Drawing.Point((tbox_RowFrom.Width / 2), (tbox_RowFrom.Height / 2))
            ScreenX = Me.tbox_RowFrom.PointToScreen(ScreenPosition).X
            ScreenY = Me.tbox_RowFrom.PointToScreen(ScreenPosition).Y
            WriteLine = "tbox_RowFrom".PadRight(70, " ")
            ' Strings.Left trims the padded text to exactly 70 and then 80 characters, so the
            ' columns stay aligned even when a name is longer than 70 characters.
            WriteLine = Strings.Left(WriteLine, 70) & CStr(ScreenX).PadRight(10, " ")
            WriteLine = Strings.Left(WriteLine, 80) & CStr(ScreenY)
            sw.WriteLine(WriteLine)

            ScreenPosition = New Drawing.Point((tbox_RowTo.Width / 2), (tbox_RowTo.Height / 2))
            ScreenX = Me.tbox_RowTo.PointToScreen(ScreenPosition).X
            ScreenY = Me.tbox_RowTo.PointToScreen(ScreenPosition).Y
            WriteLine = "tbox_RowTo".PadRight(70, " ")
            WriteLine = Strings.Left(WriteLine, 70) & CStr(ScreenX).PadRight(10, " ")
            WriteLine = Strings.Left(WriteLine, 80) & CStr(ScreenY)
            sw.WriteLine(WriteLine)

            'Position of tabs
            Dim txt As String = Nothing
            ' The X of tab i's centre is i * width - width / 2, taken at half the header height.
            ' With 190-pixel tabs the centres are 95, 285, 475 and so on. This holds only because
            ' ConfigureTabControl gave every header the same fixed width.
            For Each currentControl As TabPage In tc_SpreadSheetConfig.Controls
                'Get coordinates of middle of each tab
                ScreenPosition = New Drawing.Point((i * tc_SpreadSheetConfig.ItemSize.Width) - (tc_SpreadSheetConfig.ItemSize.Width / 2), tc_SpreadSheetConfig.ItemSize.Height / 2)
                ScreenX = Me.tc_SpreadSheetConfig.PointToScreen(ScreenPosition).X
                ScreenY = Me.tc_SpreadSheetConfig.PointToScreen(ScreenPosition).Y

                txt = currentControl.Text
                WriteLine = txt.PadRight(70, " ")
                WriteLine = Strings.Left(WriteLine, 70) & CStr(ScreenX).PadRight(10, " ")
                WriteLine = Strings.Left(WriteLine, 80) & CStr(ScreenY)
                sw.WriteLine(WriteLine)

                i = i + 1
            Next

            Dim fieldCheckBox As New List(Of CheckBox)
            Dim fieldComboBox As New List(Of ComboBox)

            ' The lists below are chosen by the selected tab's text, so these strings must match
            ' the texts set in ConfigureTabControl. The unit tab's text comes from
            ' Comp.DisplayTypePlural, and is compared with "Riders" for Ind and with "Pairs" or
            ' "Teams" for Pair and Team.
            Dim crnt_Tab As String = tc_SpreadSheetConfig.TabPages(tc_SpreadSheetConfig.SelectedIndex).Text

            If Comp.Type = "Ind" AndAlso crnt_Tab = "Riders" Then
                fieldCheckBox.Add(Me.chbox_UnitName)
                fieldCheckBox.Add(Me.chbox_UnitColor)
                fieldCheckBox.Add(Me.chbox_UnitClub)
                fieldCheckBox.Add(Me.chbox_RiderLicence)
                fieldCheckBox.Add(Me.chbox_RiderAge)
                fieldCheckBox.Add(Me.chbox_RiderHeight)
                fieldCheckBox.Add(Me.chbox_RiderWeight)
                fieldCheckBox.Add(Me.chbox_UnitPhone)
                fieldCheckBox.Add(Me.chbox_UnitEmail)
                fieldComboBox.Add(Me.cbox_UnitName)
                fieldComboBox.Add(Me.cbox_UnitColor)
                fieldComboBox.Add(Me.cbox_UnitClub)
                fieldComboBox.Add(Me.cbox_RiderLicence(1))
                fieldComboBox.Add(Me.cbox_RiderAge(1))
                fieldComboBox.Add(Me.cbox_RiderHeight(1))
                fieldComboBox.Add(Me.cbox_RiderWeight(1))
                fieldComboBox.Add(Me.cbox_UnitPhone)
                fieldComboBox.Add(Me.cbox_UnitEmail)
            ElseIf (Comp.Type = "Pair" Or Comp.Type = "Team") AndAlso (crnt_Tab = "Pairs" Or crnt_Tab = "Teams") Then
                fieldCheckBox.Add(Me.chbox_UnitName)
                fieldCheckBox.Add(Me.chbox_UnitColor)
                fieldCheckBox.Add(Me.chbox_UnitClub)
                fieldCheckBox.Add(Me.chbox_UnitPhone)
                fieldCheckBox.Add(Me.chbox_UnitEmail)
                fieldComboBox.Add(Me.cbox_UnitName)
                fieldComboBox.Add(Me.cbox_UnitColor)
                fieldComboBox.Add(Me.cbox_UnitClub)
                fieldComboBox.Add(Me.cbox_UnitPhone)
                fieldComboBox.Add(Me.cbox_UnitEmail)
            ElseIf (Comp.Type = "Pair" Or Comp.Type = "Team") AndAlso crnt_Tab = "Riders" Then
                fieldCheckBox.Add(Me.chbox_RiderName)
                fieldCheckBox.Add(Me.chbox_RiderClub)
                fieldCheckBox.Add(Me.chbox_RiderLicence)
                fieldCheckBox.Add(Me.chbox_RiderAge)
                fieldCheckBox.Add(Me.chbox_RiderPhone)
                fieldCheckBox.Add(Me.chbox_RiderEmail)
                fieldCheckBox.Add(Me.chbox_RiderHeight)
                fieldCheckBox.Add(Me.chbox_RiderWeight)
                ' Combos are listed rider by rider, with each rider's eight fields together.
                For i1 = 1 To Comp.NumRidersInUnit
                    fieldComboBox.Add(Me.cbox_RiderName(i1))
                    fieldComboBox.Add(Me.cbox_RiderClub(i1))
                    fieldComboBox.Add(Me.cbox_RiderLicence(i1))
                    fieldComboBox.Add(Me.cbox_RiderAge(i1))
                    fieldComboBox.Add(Me.cbox_RiderPhone(i1))
                    fieldComboBox.Add(Me.cbox_RiderEmail(i1))
                    fieldComboBox.Add(Me.cbox_RiderHeight(i1))
                    fieldComboBox.Add(Me.cbox_RiderWeight(i1))
                Next
            ElseIf crnt_Tab = "Ponies" Then
                fieldCheckBox.Add(Me.chbox_PonyName)
                fieldCheckBox.Add(Me.chbox_PonyLicence)
                fieldCheckBox.Add(Me.chbox_PonyAge)
                fieldCheckBox.Add(Me.chbox_PonyHeight)
                fieldCheckBox.Add(Me.chbox_PonySex)
                fieldCheckBox.Add(Me.chbox_PonyOwner)
                For i2 = 1 To Comp.NumRidersInUnit
                    fieldComboBox.Add(Me.cbox_PonyName(i2))
                    fieldComboBox.Add(Me.cbox_PonyLicence(i2))
                    fieldComboBox.Add(Me.cbox_PonyAge(i2))
                    fieldComboBox.Add(Me.cbox_PonyHeight(i2))
                    fieldComboBox.Add(Me.cbox_PonySex(i2))
                    fieldComboBox.Add(Me.cbox_PonyOwner(i2))
                Next
            ElseIf crnt_Tab = "Trainer" Then
                fieldCheckBox.Add(Me.chbox_TrainerName)
                fieldCheckBox.Add(Me.chbox_TrainerClub)
                fieldCheckBox.Add(Me.chbox_TrainerLicence)
                fieldCheckBox.Add(Me.chbox_TrainerAge)
                fieldCheckBox.Add(Me.chbox_TrainerPhone)
                fieldCheckBox.Add(Me.chbox_TrainerEmail)
                fieldComboBox.Add(Me.cbox_TrainerName)
                fieldComboBox.Add(Me.cbox_TrainerClub)
                fieldComboBox.Add(Me.cbox_TrainerLicence)
                fieldComboBox.Add(Me.cbox_TrainerAge)
                fieldComboBox.Add(Me.cbox_TrainerPhone)
                fieldComboBox.Add(Me.cbox_TrainerEmail)
            ElseIf crnt_Tab = "Guardians" Then
                fieldCheckBox.Add(Me.chbox_GuardianName)
                fieldCheckBox.Add(Me.chbox_GuardianPhone)
                fieldCheckBox.Add(Me.chbox_GuardianEmail)
                For i4 = 1 To Comp.NumRidersInUnit
                    fieldComboBox.Add(Me.cbox_GuardianName(i4))
                    fieldComboBox.Add(Me.cbox_GuardianPhone(i4))
                    fieldComboBox.Add(Me.cbox_GuardianEmail(i4))
                Next
            ElseIf crnt_Tab = "Grooms" Then
                fieldCheckBox.Add(Me.chbox_GroomName)
                fieldCheckBox.Add(Me.chbox_GroomPhone)
                fieldCheckBox.Add(Me.chbox_GroomEmail)
                For i5 = 1 To Comp.NumRidersInUnit
                    fieldComboBox.Add(Me.cbox_GroomName(i5))
                    fieldComboBox.Add(Me.cbox_GroomPhone(i5))
                    fieldComboBox.Add(Me.cbox_GroomEmail(i5))
                Next
            ElseIf crnt_Tab = "Officials" Then
                'Arena Party
                For j = 1 To 2
                    fieldCheckBox.Add(Me.chbox_ArenaPartyName(j))
                    fieldCheckBox.Add(Me.chbox_ArenaPartyClub(j))
                Next
                For j = 1 To 2
                    fieldComboBox.Add(Me.cbox_ArenaPartyName(j))
                    fieldComboBox.Add(Me.cbox_ArenaPartyClub(j))
                Next
                'Assistant Referees
                For k = 1 To 2
                    fieldCheckBox.Add(Me.chbox_AssRefName(k))
                    fieldCheckBox.Add(Me.chbox_AssRefClub(k))
                    fieldCheckBox.Add(Me.chbox_AssRefLevel(k))
                    fieldCheckBox.Add(Me.chbox_AssRefAge(k))
                Next
                For k = 1 To 2
                    fieldComboBox.Add(Me.cbox_AssRefName(k))
                    fieldComboBox.Add(Me.cbox_AssRefClub(k))
                    fieldComboBox.Add(Me.cbox_AssRefLevel(k))
                    fieldComboBox.Add(Me.cbox_AssRefAge(k))
                Next

            ElseIf crnt_Tab = "Add. Info && Flag" Then
                ' The tab is matched against the same literal, doubled ampersand included, that
                ' ConfigureTabControl assigned as its text.
                fieldCheckBox.Add(Me.chbox_Nationality(1))
                fieldComboBox.Add(Me.cbox_Nationality(1))
                If Comp.Type = "Pair" Then
                    fieldCheckBox.Add(Me.chbox_Nationality(2))
                    fieldComboBox.Add(Me.cbox_Nationality(2))
                End If
                fieldCheckBox.Add(Me.chbox_AddInfo)
                fieldComboBox.Add(Me.cbox_AddInfo)

            Else
                If tpAutoTest Then
                    MsgBox("Could not find tab with text: " & crnt_Tab)
                End If
            End If

            ' Checkbox entries are written after the tab entries, then the combo entries, each in
            ' the order they were added above.
            For Each chbox In fieldCheckBox
                ScreenPosition = New Drawing.Point(0, 0)
                ScreenX = chbox.PointToScreen(ScreenPosition).X
                ScreenY = chbox.PointToScreen(ScreenPosition).Y

                WriteLine = chbox.Name.PadRight(70, " ")
                ' Checkboxes and combos are reported at their top-left corner moved 30 pixels
                ' across and 8 down, a point inside the control rather than on its edge.
                WriteLine = Strings.Left(WriteLine, 70) & CStr(ScreenX + 30).PadRight(10, " ")
                WriteLine = Strings.Left(WriteLine, 80) & CStr(ScreenY + 8)
                sw.WriteLine(WriteLine)
            Next

            For Each cbox In fieldComboBox
                ScreenPosition = New Drawing.Point(0, 0)
                ScreenX = cbox.PointToScreen(ScreenPosition).X
                ScreenY = cbox.PointToScreen(ScreenPosition).Y

                WriteLine = cbox.Name.PadRight(70, " ")
                WriteLine = Strings.Left(WriteLine, 70) & CStr(ScreenX + 30).PadRight(10, " ")
                WriteLine = Strings.Left(WriteLine, 80) & CStr(ScreenY + 8)
                sw.WriteLine(WriteLine)
            Next
        End Using
    End Sub


    ''' <summary>
    ''' Runs the dump on every tab switch. A StreamWriter opened on a path replaces the file each
    ''' time, so the file lists only the tab now showing.
    ''' </summary>
    Private Sub tc_SpreadSheetConfig_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tc_SpreadSheetConfig.SelectedIndexChanged
        DumpControlCoordinates()
    End Sub

    ''' <summary>
    ''' Checked is not read, so this runs on both selecting and deselecting this button. It enables
    ''' the header option and disables the row range.
    ''' </summary>
    Private Sub rbtn_ReadUntilEmpty_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_ReadUntilEmpty.CheckedChanged
        chbox_UseHeader.Enabled = True
        tbox_RowFrom.Enabled = False
        tbox_RowTo.Enabled = False
    End Sub

    ''' <summary>
    ''' Mirrors the handler above: it enables the row range and disables the header option, also
    ''' without reading Checked.
    ''' </summary>
    Private Sub rbtn_ReadTheseLines_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_ReadTheseLines.CheckedChanged
        tbox_RowFrom.Enabled = True
        tbox_RowTo.Enabled = True
        chbox_UseHeader.Enabled = False
    End Sub
End Class
