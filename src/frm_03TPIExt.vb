''' <summary>
''' Lets the user choose which input panels to show for the current competition. It starts from the
''' stored flags on the shared Comp object and reports the choice back through the form's own
''' properties, without writing the panel flags to Comp. On load the controls are styled and laid
''' out top to bottom, each placed from the position and height of the one above, and the form
''' height is then fitted to the last group box. Three checkboxes are held on, and the six optional
''' ones are compared with Comp after each user change, so Save is enabled only when something
''' differs. Save returns OK with the six choices in AccessibleDescription, a predefined layout
''' button returns OK with an enum name in AccessibleName, and Cancel returns Cancel.
''' </summary>
Public Class frm_03TPIExt


    ''' <summary>
    ''' The order of steps matters here: ConfigureControls places gbox_PredefLayouts, and the form
    ''' height is then taken from where that box ends.
    ''' </summary>
    Private Sub frm_03TPIExt_Load(sender As Object, e As EventArgs) Handles Me.Load
        ConfigurePopupWindow(Me, 0, 0)
        ConfigureControls()
        ' Fits the form to the last group box plus a 60 px bottom margin; e.g. a group box at Y
        ' 400 with height 120 gives a form height of 580.
        Me.Height = Me.gbox_PredefLayouts.Location.Y + Me.gbox_PredefLayouts.Height + 60

        ' The six optional checkboxes were just loaded from Comp, so none differs from its stored
        ' value and Save starts disabled.
        EnableSaveButton()
    End Sub

    ''' <summary>
    ''' Loads the checkbox states from Comp, styles every control and positions them in a
    ''' top-to-bottom chain, so each location statement depends on the ones before it having already
    ''' run.
    ''' </summary>
    Private Sub ConfigureControls()
        Dim spFontForAllCheckboxes As New Font(spScreenFontName, 14, FontStyle.Bold Or FontStyle.Italic)

        Dim spCol1X As Integer = 50
        Dim spCol2X As Integer = 350
        Dim spRow1Y As Integer = 50
        Dim spRowSpacing As Integer = 30

        Me.lbl_Heading.Text = "Select Input Panels"
        Me.lbl_Heading.Location = New Point(20, 20)
        Me.lbl_Heading.Font = New Font("Microsoft Sans Serif", 26, FontStyle.Bold Or FontStyle.Italic)

        'Col 1
        Me.chbox_UseUnit.Text = Comp.DisplayTypeSingel(False)
        ' Unit, riders and ponies are held on, so they start checked. The CheckedChanged handlers
        ' raised by these assignments exit at once because no mouse or key press has set their
        ' flags yet.
        Me.chbox_UseUnit.Checked = True
        Me.chbox_UseRiders.Checked = True
        Me.chbox_UsePonies.Checked = True
        Me.chbox_UseTrainer.Checked = Comp.UseF3TrainerPanel
        Me.chbox_UseParents.Checked = Comp.UseF3ParentPanel

        'Col 2
        Me.chbox_UseGrooms.Checked = Comp.UseGroom
        Me.chbox_UseArenaParty.Checked = Comp.UseArenaParty
        Me.chbox_UseAssistantReferee.Checked = Comp.UseAssRef
        Me.chbox_UseAddInfo.Checked = Comp.UseAddInfo


        Me.chbox_UseUnit.Font = spFontForAllCheckboxes
        Me.chbox_UseTrainer.Font = spFontForAllCheckboxes
        Me.chbox_UseRiders.Font = spFontForAllCheckboxes
        Me.chbox_UsePonies.Font = spFontForAllCheckboxes
        Me.chbox_UseParents.Font = spFontForAllCheckboxes
        Me.chbox_UseGrooms.Font = spFontForAllCheckboxes
        Me.chbox_UseAssistantReferee.Font = spFontForAllCheckboxes
        Me.chbox_UseArenaParty.Font = spFontForAllCheckboxes
        Me.chbox_UseAddInfo.Font = spFontForAllCheckboxes

        Me.chbox_UseArenaParty.Text = "Arena Party"
        Me.chbox_UseAssistantReferee.Text = "Assistant Referees"

        ' When Comp.Type is "Ind" the riders box is hidden and ponies moves up into its slot.
        ' Otherwise each box sits 30 px below the bottom of the one above; e.g. Unit at Y 50 with
        ' height 28 puts Riders at 108 and, at the same height, Ponies at 166.
        If Comp.Type = "Ind" Then
            Me.chbox_UseUnit.Location = New Point(spCol1X, spRow1Y)
            Me.chbox_UsePonies.Location = New Point(spCol1X, Me.chbox_UseUnit.Location.Y + Me.chbox_UseUnit.Height + spRowSpacing)
            Me.chbox_UseTrainer.Location = New Point(spCol1X, Me.chbox_UsePonies.Location.Y + Me.chbox_UsePonies.Height + spRowSpacing)
            Me.chbox_UseParents.Location = New Point(spCol1X, Me.chbox_UseTrainer.Location.Y + Me.chbox_UseTrainer.Height + spRowSpacing)
            Me.chbox_UseRiders.Visible = False
        Else
            Me.chbox_UseUnit.Location = New Point(spCol1X, spRow1Y)
            Me.chbox_UseRiders.Location = New Point(spCol1X, Me.chbox_UseUnit.Location.Y + Me.chbox_UseUnit.Height + spRowSpacing)
            Me.chbox_UsePonies.Location = New Point(spCol1X, Me.chbox_UseRiders.Location.Y + Me.chbox_UseRiders.Height + spRowSpacing)
            Me.chbox_UseTrainer.Location = New Point(spCol1X, Me.chbox_UsePonies.Location.Y + Me.chbox_UsePonies.Height + spRowSpacing)
            Me.chbox_UseParents.Location = New Point(spCol1X, Me.chbox_UseTrainer.Location.Y + Me.chbox_UseTrainer.Height + spRowSpacing)
        End If

        ' The second column at X 350 uses the same chaining, starting from the same top row as the
        ' first.
        Me.chbox_UseGrooms.Location = New Point(spCol2X, spRow1Y)
        Me.chbox_UseArenaParty.Location = New Point(spCol2X, Me.chbox_UseGrooms.Location.Y + Me.chbox_UseGrooms.Height + spRowSpacing)
        Me.chbox_UseAssistantReferee.Location = New Point(spCol2X, Me.chbox_UseArenaParty.Location.Y + Me.chbox_UseArenaParty.Height + spRowSpacing)
        Me.chbox_UseAddInfo.Location = New Point(spCol2X, Me.chbox_UseAssistantReferee.Location.Y + Me.chbox_UseAssistantReferee.Height + spRowSpacing)


        Dim spX As Integer = 20
        Dim spY As Integer = 20
        Dim spYSpacing As Integer = 20

        Dim spButtonFont As New Font(spScreenFontName, 14, FontStyle.Bold Or FontStyle.Italic)
        Dim intButtonWidth As Integer = 190
        Dim intButtonHeight As Integer = 50
        Dim spButtonSize As New Size(intButtonWidth, intButtonHeight)
        Dim spSaveCloseX As Integer
        spSaveCloseX = Me.DisplayRectangle.Width - spX - intButtonWidth

        Me.btn_SaveClose.Font = spButtonFont
        Me.btn_CancelClose.Font = spButtonFont
        Me.btn_SelectAll.Font = spButtonFont
        Me.btn_DeselectAll.Font = spButtonFont
        Me.btn_DefaultLayout.Font = spButtonFont
        Me.btn_NorwegianLayout.Font = spButtonFont

        Me.btn_SaveClose.Size = spButtonSize
        Me.btn_CancelClose.Size = spButtonSize
        Me.btn_SelectAll.Size = spButtonSize
        Me.btn_DeselectAll.Size = spButtonSize
        Me.btn_DefaultLayout.Size = spButtonSize
        Me.btn_NorwegianLayout.Size = spButtonSize

        ' Cancel is right-aligned 20 px from the client edge and Save sits 20 px to its left; with
        ' a client width of 800 and 190 px buttons, Cancel lands at X 590 and Save at X 380.
        Me.btn_CancelClose.Location = New Point(ClientSize.Width - Me.btn_CancelClose.Width - 20, 20)
        Me.btn_SaveClose.Location = New Point(Me.btn_CancelClose.Location.X - 20 - Me.btn_SaveClose.Width, 20)
        ' Select All and Deselect All are right-aligned against the width of gbox_ManualSelect at
        ' Y 20 and 80, which leaves 10 px between the two 50 px buttons.
        Me.btn_SelectAll.Location = New Point(Me.gbox_ManualSelect.ClientSize.Width - Me.btn_SelectAll.Width - 20, 20)
        Me.btn_DeselectAll.Location = New Point(Me.gbox_ManualSelect.ClientSize.Width - Me.btn_DeselectAll.Width - 20, 80)
        Me.btn_DefaultLayout.Location = New Point(20, 40)
        Me.btn_NorwegianLayout.Location = New Point(300, 40)

        '
        ' rtbox_UserInfo
        '
        Me.rtbox_UserInfo.TabStop = False
        ' With no border, no tab stop and the form's back colour, the box shows as wrapped
        ' read-only text on the form rather than as an input field.
        Me.rtbox_UserInfo.ReadOnly = True
        Me.rtbox_UserInfo.BorderStyle = BorderStyle.None
        Me.rtbox_UserInfo.BackColor = Me.BackColor
        Me.rtbox_UserInfo.Font = New Font(spScreenFontName, 10, FontStyle.Bold Or FontStyle.Italic)
        ' A width of ClientRectangle.Width - 40 with X at 20 leaves a 20 px margin on both sides;
        ' both group boxes follow the same rule.
        Me.rtbox_UserInfo.Width = Me.ClientRectangle.Width - 40
        ' Placed 40 px under the heading, whose height is read after its 26 pt font was set above,
        ' so this line must stay after the heading setup.
        Me.rtbox_UserInfo.Location = New Point(20, Me.lbl_Heading.Location.Y + Me.lbl_Heading.Height + 40)
        Me.rtbox_UserInfo.Font = New Font(spScreenFontName, 10, FontStyle.Bold Or FontStyle.Italic)
        Me.rtbox_UserInfo.Text = "You can add all sorts of information related to each participant into SyveVel, but some of it may not be relevant for all competitions." & vbCrLf
        Me.rtbox_UserInfo.Text &= "Below you can specify what type of information that will be displayed for this competition." & vbCrLf
        Me.rtbox_UserInfo.Text &= "You can also select some predefined Layouts." & vbCrLf
        Me.rtbox_UserInfo.Text &= "Information that have been entered, but is not displayed will not be deleted."

        '
        ' gbox_ManualSelect
        '
        Me.gbox_ManualSelect.Text = "Include the Following Panels"
        Me.gbox_ManualSelect.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold Or FontStyle.Italic)
        Me.gbox_ManualSelect.BackColor = Color.Beige
        Me.gbox_ManualSelect.Width = Me.ClientRectangle.Width - 40
        ' Each group box is placed 20 px below the bottom of the control above it, so a taller
        ' text box moves both boxes down, and Load then grows the form to match.
        Me.gbox_ManualSelect.Location = New Point(20, Me.rtbox_UserInfo.Location.Y + Me.rtbox_UserInfo.Height + 20)

        '
        'gbox_PredefLayouts
        '
        Me.gbox_PredefLayouts.Text = "One-Click Predefined Layouts"
        Me.gbox_PredefLayouts.Font = New Font("Microsoft Sans Serif", 14, FontStyle.Bold Or FontStyle.Italic)
        Me.gbox_PredefLayouts.BackColor = Color.Beige
        Me.gbox_PredefLayouts.Width = Me.ClientRectangle.Width - 40
        Me.gbox_PredefLayouts.Location = New Point(20, Me.gbox_ManualSelect.Location.Y + Me.gbox_ManualSelect.Height + 20)

    End Sub

    ''' <summary>
    ''' Lays out the same controls with the checkboxes starting at Y 200 and all six buttons stacked
    ''' in one column at the right edge; loading the checkbox states and fonts matches
    ''' ConfigureControls.
    ''' </summary>
    Private Sub ConfigureControls_OLD()

        Dim spFontForAllCheckboxes As New Font(spScreenFontName, 14, FontStyle.Bold Or FontStyle.Italic)

        Dim spCol1X As Integer = 50
        Dim spCol2X As Integer = 350
        Dim spRow1Y As Integer = 200
        Dim spRowSpacing As Integer = 30

        Me.lbl_Heading.Text = "Include the following information"
        Me.lbl_Heading.Location = New Point(20, 20)
        Me.lbl_Heading.Font = New Font("Microsoft Sans Serif", 26, FontStyle.Bold Or FontStyle.Italic)

        'Col 1
        Me.chbox_UseUnit.Text = Comp.DisplayTypeSingel(False)
        Me.chbox_UseUnit.Checked = True
        Me.chbox_UseRiders.Checked = True
        Me.chbox_UsePonies.Checked = True
        Me.chbox_UseTrainer.Checked = Comp.UseF3TrainerPanel
        Me.chbox_UseParents.Checked = Comp.UseF3ParentPanel

        'Col 2
        Me.chbox_UseGrooms.Checked = Comp.UseGroom
        Me.chbox_UseArenaParty.Checked = Comp.UseArenaParty
        Me.chbox_UseAssistantReferee.Checked = Comp.UseAssRef
        Me.chbox_UseAddInfo.Checked = Comp.UseAddInfo


        Me.chbox_UseUnit.Font = spFontForAllCheckboxes
        Me.chbox_UseTrainer.Font = spFontForAllCheckboxes
        Me.chbox_UseRiders.Font = spFontForAllCheckboxes
        Me.chbox_UsePonies.Font = spFontForAllCheckboxes
        Me.chbox_UseParents.Font = spFontForAllCheckboxes
        Me.chbox_UseGrooms.Font = spFontForAllCheckboxes
        Me.chbox_UseAssistantReferee.Font = spFontForAllCheckboxes
        Me.chbox_UseArenaParty.Font = spFontForAllCheckboxes
        Me.chbox_UseAddInfo.Font = spFontForAllCheckboxes

        If Comp.Type = "Ind" Then
            Me.chbox_UseUnit.Location = New Point(spCol1X, spRow1Y)
            Me.chbox_UsePonies.Location = New Point(spCol1X, Me.chbox_UseUnit.Location.Y + Me.chbox_UseUnit.Height + spRowSpacing)
            Me.chbox_UseTrainer.Location = New Point(spCol1X, Me.chbox_UsePonies.Location.Y + Me.chbox_UsePonies.Height + spRowSpacing)
            Me.chbox_UseParents.Location = New Point(spCol1X, Me.chbox_UseTrainer.Location.Y + Me.chbox_UseTrainer.Height + spRowSpacing)
            Me.chbox_UseRiders.Visible = False
        Else
            Me.chbox_UseUnit.Location = New Point(spCol1X, spRow1Y)
            Me.chbox_UseRiders.Location = New Point(spCol1X, Me.chbox_UseUnit.Location.Y + Me.chbox_UseUnit.Height + spRowSpacing)
            Me.chbox_UsePonies.Location = New Point(spCol1X, Me.chbox_UseRiders.Location.Y + Me.chbox_UseRiders.Height + spRowSpacing)
            Me.chbox_UseTrainer.Location = New Point(spCol1X, Me.chbox_UsePonies.Location.Y + Me.chbox_UsePonies.Height + spRowSpacing)
            Me.chbox_UseParents.Location = New Point(spCol1X, Me.chbox_UseTrainer.Location.Y + Me.chbox_UseTrainer.Height + spRowSpacing)
        End If

        Me.chbox_UseGrooms.Location = New Point(spCol2X, spRow1Y)
        Me.chbox_UseArenaParty.Location = New Point(spCol2X, Me.chbox_UseGrooms.Location.Y + Me.chbox_UseGrooms.Height + spRowSpacing)
        Me.chbox_UseAssistantReferee.Location = New Point(spCol2X, Me.chbox_UseArenaParty.Location.Y + Me.chbox_UseArenaParty.Height + spRowSpacing)
        Me.chbox_UseAddInfo.Location = New Point(spCol2X, Me.chbox_UseAssistantReferee.Location.Y + Me.chbox_UseAssistantReferee.Height + spRowSpacing)

    
        Dim spX As Integer = 20
        Dim spY As Integer = 20
        Dim spYSpacing As Integer = 20

        Dim spButtonFont As New Font(spScreenFontName, 14, FontStyle.Bold Or FontStyle.Italic)
        Dim intButtonWidth As Integer = 190
        Dim intButtonHeight As Integer = 50
        Dim spButtonSize As New Size(intButtonWidth, intButtonHeight)
        Dim spSaveCloseX As Integer
        ' Right-aligns the button column; with a display width of 800, X is 800 - 20 - 190 = 590.
        spSaveCloseX = Me.DisplayRectangle.Width - spX - intButtonWidth

        Me.btn_SaveClose.Font = spButtonFont
        Me.btn_CancelClose.Font = spButtonFont
        Me.btn_SelectAll.Font = spButtonFont
        Me.btn_DeselectAll.Font = spButtonFont
        Me.btn_DefaultLayout.Font = spButtonFont
        Me.btn_NorwegianLayout.Font = spButtonFont

        Me.btn_SaveClose.Size = spButtonSize
        Me.btn_CancelClose.Size = spButtonSize
        Me.btn_SelectAll.Size = spButtonSize
        Me.btn_DeselectAll.Size = spButtonSize
        Me.btn_DefaultLayout.Size = spButtonSize
        Me.btn_NorwegianLayout.Size = spButtonSize

        ' Button n goes to Y = 20 + n * 70 - 50 + 20, giving 60, 130, 200 and so on: a 70 px step
        ' made of the 50 px button height plus 20 px spacing.
        Me.btn_SaveClose.Location = New Point(spSaveCloseX, spY + 1 * (intButtonHeight + spYSpacing) - intButtonHeight + spYSpacing)
        Me.btn_CancelClose.Location = New Point(spSaveCloseX, spY + 2 * (intButtonHeight + spYSpacing) - intButtonHeight + spYSpacing)
        Me.btn_SelectAll.Location = New Point(spSaveCloseX, spY + 3 * (intButtonHeight + spYSpacing) - intButtonHeight + spYSpacing)
        Me.btn_DeselectAll.Location = New Point(spSaveCloseX, spY + 4 * (intButtonHeight + spYSpacing) - intButtonHeight + spYSpacing)
        Me.btn_DefaultLayout.Location = New Point(spSaveCloseX, spY + 5 * (intButtonHeight + spYSpacing) - intButtonHeight + spYSpacing)
        Me.btn_NorwegianLayout.Location = New Point(spSaveCloseX, spY + 6 * (intButtonHeight + spYSpacing) - intButtonHeight + spYSpacing)
    End Sub

    Private Sub btn_SaveClose_Click(sender As Object, e As EventArgs) Handles btn_SaveClose.Click
        ' Reports the six optional choices as Boolean text joined by dots, in the order Trainer,
        ' Parents, Grooms, Arena Party, Assistant Referees, Additional Info, e.g.
        ' "True.False.False.True.False.True". Any code reading it must split on the dot and keep
        ' this order. The mandatory boxes are not included.
        Me.AccessibleDescription = Me.chbox_UseTrainer.Checked & "." & Me.chbox_UseParents.Checked & "." & Me.chbox_UseGrooms.Checked & "." & Me.chbox_UseArenaParty.Checked & "." & Me.chbox_UseAssistantReferee.Checked & "." & Me.chbox_UseAddInfo.Checked

        'Return with OK status
        Me.DialogResult = Windows.Forms.DialogResult.OK

        ' No panel flags are written to Comp here, so applying the choice is left to the code that
        ' opened the dialog.
        Me.Close()

    End Sub

    Private Sub btn_CancelClose_Click(sender As Object, e As EventArgs) Handles btn_CancelClose.Click
        'Return with Cancel status
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        ' Cancel sets neither AccessibleDescription nor AccessibleName, so only the dialog result
        ' tells it apart from the other exits.
        Me.Close()
    End Sub

    Private Sub btn_SelectAll_Click(sender As Object, e As EventArgs) Handles btn_SelectAll.Click
        ' Comp.Layout3 is assigned on the shared object at once, before the user picks Save or
        ' Cancel.
        Comp.Layout3 = LayoutForm3.All

        ' Setting Checked from code raises CheckedChanged. The shared flag is normally False here
        ' because the press was on a button, so the handler exits, and EnableSaveButton has to be
        ' called explicitly below.
        Me.chbox_UseTrainer.Checked = True
        Me.chbox_UseParents.Checked = True
        Me.chbox_UseGrooms.Checked = True
        Me.chbox_UseArenaParty.Checked = True
        Me.chbox_UseAssistantReferee.Checked = True
        Me.chbox_UseAddInfo.Checked = True

        EnableSaveButton()
    End Sub

    Private Sub btn_DeselectAll_Click(sender As Object, e As EventArgs) Handles btn_DeselectAll.Click
        ' Like Select All, this records the layout choice on Comp at once, then clears only the
        ' six optional boxes and leaves the mandatory ones checked.
        Comp.Layout3 = LayoutForm3.Minimum

        Me.chbox_UseTrainer.Checked = False
        Me.chbox_UseParents.Checked = False
        Me.chbox_UseGrooms.Checked = False
        Me.chbox_UseArenaParty.Checked = False
        Me.chbox_UseAssistantReferee.Checked = False
        Me.chbox_UseAddInfo.Checked = False

        EnableSaveButton()
    End Sub

    Private Sub btn_DefaultLayout_Click(sender As Object, e As EventArgs) Handles btn_DefaultLayout.Click
        ' Enum.GetName turns the member into its name as text, here "Default".
        ' AccessibleDescription is not set on this path, so the caller gets OK without the six
        ' flags.
        Me.AccessibleName = [Enum].GetName(GetType(LayoutForm3), LayoutForm3.Default)

        'Return with OK status
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_NorwegianLayout_Click(sender As Object, e As EventArgs) Handles btn_NorwegianLayout.Click
        ' Same as the default layout path but with the name "Norwegian"; it returns OK even while
        ' Save is disabled, because it does not depend on any checkbox differing from Comp.
        Me.AccessibleName = [Enum].GetName(GetType(LayoutForm3), LayoutForm3.Norwegian)

        'Return with OK status
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each flag is set by a mouse or key press on its checkbox or checkboxes and cleared by the
    ''' next CheckedChanged. The handlers therefore act only on changes that follow user input, and
    ''' ignore values set in code during load or by the Select All and Deselect All buttons. The
    ''' last flag is shared by the six optional checkboxes.
    ''' </summary>
    Private chbox_UnitExecuteCode As Boolean = False
    Private chbox_RidersExecuteCode As Boolean = False
    Private chbox_PoniesExecuteCode As Boolean = False
    Private chbox_XxxxxExecuteCode As Boolean = False

    '___UNIT___
    Private Sub chbox_Unit_CheckedChanged(sender As Object, e As EventArgs) Handles chbox_UseUnit.CheckedChanged
        ' Skips changes made in code, including the re-check a few lines below.
        If chbox_UnitExecuteCode = False Then
            Exit Sub
        End If

        ' The flag is cleared before Checked is set back to True, so the CheckedChanged raised by
        ' that assignment stops at the guard instead of running this handler again and showing the
        ' message twice.
        chbox_UnitExecuteCode = False
        Me.chbox_UseUnit.Checked = True
        MessageBox.Show("This option is mandentory and cannot be disabled.", "Mandentory Option", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
    ''' <summary>
    ''' A press only arms the flag; the CheckedChanged that follows from a click or the Space key
    ''' does the work.
    ''' </summary>
    Private Sub chbox_Unit_MouseDown(sender As Object, e As MouseEventArgs) Handles chbox_UseUnit.MouseDown
        chbox_UnitExecuteCode = True
    End Sub
    Private Sub chbox_Unit_KeyDown(sender As Object, e As KeyEventArgs) Handles chbox_UseUnit.KeyDown
        chbox_UnitExecuteCode = True
    End Sub

    '___RIDERS___
    Private Sub chbox_Riders_MouseDown(sender As Object, e As MouseEventArgs) Handles chbox_UseRiders.MouseDown
        ' Arms the riders guard the same way as the unit box.
        chbox_RidersExecuteCode = True
    End Sub
    Private Sub chbox_Riders_KeyDown(sender As Object, e As KeyEventArgs) Handles chbox_UseRiders.KeyDown
        chbox_RidersExecuteCode = True
    End Sub
    ''' <summary>
    ''' Same guard-and-restore pattern as the unit checkbox; the box is hidden for "Ind"
    ''' competitions, so it can only be reached when it is shown.
    ''' </summary>
    Private Sub chbox_Riders_CheckedChanged(sender As Object, e As EventArgs) Handles chbox_UseRiders.CheckedChanged
        If chbox_RidersExecuteCode = False Then
            Exit Sub
        End If

        chbox_RidersExecuteCode = False
        Me.chbox_UseRiders.Checked = True
        MessageBox.Show("This option is mandentory and cannot be disabled.", "Mandentory Option", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    '___PONIES___
    Private Sub chbox_Ponies_MouseDown(sender As Object, e As MouseEventArgs) Handles chbox_UsePonies.MouseDown
        chbox_PoniesExecuteCode = True
    End Sub
    Private Sub chbox_Ponies_KeyDown(sender As Object, e As KeyEventArgs) Handles chbox_UsePonies.KeyDown
        chbox_PoniesExecuteCode = True
    End Sub
    ''' <summary>
    ''' Same pattern again for ponies: any user attempt to uncheck is undone and explained.
    ''' </summary>
    Private Sub chbox_Ponies_CheckedChanged(sender As Object, e As EventArgs) Handles chbox_UsePonies.CheckedChanged
        If chbox_PoniesExecuteCode = False Then
            Exit Sub
        End If

        chbox_PoniesExecuteCode = False
        Me.chbox_UsePonies.Checked = True
        MessageBox.Show("This option is mandentory and cannot be disabled.", "Mandentory Option", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    '___XXXXX____
    Private Sub chbox_Xxxxx_MouseDown(sender As Object, e As MouseEventArgs) Handles chbox_UseTrainer.MouseDown, chbox_UseParents.MouseDown, chbox_UseGrooms.MouseDown, chbox_UseArenaParty.MouseDown,
                                                                                     chbox_UseAssistantReferee.MouseDown, chbox_UseAddInfo.MouseDown
        ' One flag serves all six optional boxes because the shared CheckedChanged handler does
        ' the same thing whichever box changed.
        chbox_XxxxxExecuteCode = True
    End Sub
    Private Sub chbox_Xxxxx_KeyDown(sender As Object, e As KeyEventArgs) Handles chbox_UseTrainer.KeyDown, chbox_UseParents.KeyDown, chbox_UseGrooms.KeyDown, chbox_UseArenaParty.KeyDown,
                                                                                  chbox_UseAssistantReferee.KeyDown, chbox_UseAddInfo.KeyDown
        chbox_XxxxxExecuteCode = True
    End Sub
    Private Sub chbox_Xxxxx_CheckedChanged(sender As Object, e As EventArgs) Handles chbox_UseTrainer.CheckedChanged, chbox_UseParents.CheckedChanged, chbox_UseGrooms.CheckedChanged, chbox_UseArenaParty.CheckedChanged,
                                            chbox_UseAssistantReferee.CheckedChanged, chbox_UseAddInfo.CheckedChanged
        ' Unlike on the mandatory boxes, a user change is kept; the handler only clears the flag
        ' and works out again whether Save should be enabled.
        If chbox_XxxxxExecuteCode = False Then
            Exit Sub
        End If

        chbox_XxxxxExecuteCode = False

        EnableSaveButton()
    End Sub


    ''' <summary>
    ''' Enables Save only when at least one of the six optional checkboxes differs from its stored
    ''' value on Comp; the three mandatory boxes are not compared. E.g. if Comp.UseGroom is False,
    ''' checking Grooms enables Save, and unchecking it again with the others unchanged disables it.
    ''' </summary>
    Private Sub EnableSaveButton()
        Dim blTemp As Boolean = False

        If Comp.UseF3TrainerPanel <> chbox_UseTrainer.Checked Then
            blTemp = True
        End If

        If Comp.UseF3ParentPanel <> chbox_UseParents.Checked Then
            blTemp = True
        End If

        If Comp.UseGroom <> chbox_UseGrooms.Checked Then
            blTemp = True
        End If

        If Comp.UseArenaParty <> chbox_UseArenaParty.Checked Then
            blTemp = True
        End If

        If Comp.UseAssRef <> chbox_UseAssistantReferee.Checked Then
            blTemp = True
        End If

        If Comp.UseAddInfo <> chbox_UseAddInfo.Checked Then
            blTemp = True
        End If

        ' blTemp stays False when every box matches Comp, so undoing all changes disables Save
        ' again.
        Me.btn_SaveClose.Enabled = blTemp
    End Sub
End Class
