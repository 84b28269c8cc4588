''' <summary>
''' Dialog that edits, in place, a sorted dictionary mapping each draw number to a unit ID. It shows
''' one row of number, name combo, name box and Clear button per draw number.
''' </summary>
Public Class frm_NumDrawAlloc

    ' frm level Variables
    Dim wrkDictionary As New SortedDictionary(Of Integer, String)

    ' frm module level variables.
    Dim tbox_Number() As TextBox
    Dim cbox_TPIName() As ComboBox
    Dim tbox_TPIName() As TextBox
    Dim btn_Clear() As Button
    Dim Saved As Boolean = False
    ''' <summary>
    ''' One flag per draw number, set on a mouse press and cleared when the selection is handled.
    ''' </summary>
    Dim cbox_TPIName_UserFocus() As Boolean
    Dim UnitNamesNotSelected As New List(Of String)
    Dim DrawNumbers As New List(Of Integer)

    ''' FormConstructorProcedures ============================================================
    '''
    ''' <summary>
    ''' Creates an instance of the class The class constructor processes the flow and populates
    ''' the form values which, may have been set in the parent.
    '''
    '''</summary>
    Public Sub New(ByRef newDictionary As SortedDictionary(Of Integer, String))

        ' This call is required by the Windows Form Designer.

        InitializeComponent()

        ' The caller's dictionary object is kept, not copied, so every selection and every clear
        ' below writes straight into it as it happens. Save and Cancel only set the dialog result.
        wrkDictionary = newDictionary

    End Sub

    '' frm Level Procedures =================================================================

    ''' <summary>
    ''' frm_Load to set a location on the screen for the frm.
    ''' </summary>
    Private Sub frm_NumDrawAlloc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Set the frm location on the screen
        M4.ConfigurePopupWindow(Me, 65, 95)

    End Sub

    Private Sub frm_NumDrawAlloc_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim Phase As Integer
        Dim Heat As Integer
        Dim Lane As Integer
        Dim UnitName As String
        Dim kvp As KeyValuePair(Of Integer, String)
        Dim NumberOfUnitNamesNotSelected As Integer
        Dim DrawNumber As Integer
        Dim DrawNumberIndex As Integer
        Dim ItemIndex As Integer

        ' Get the draw numbers from the development
        ' Session 1 holds each draw number once, as in the caller's dictionary.
        For Phase = 1 To 1
            For Heat = 1 To comp.NumHeats(Phase)
                For Lane = 1 To comp.NumLines(Phase, Heat)
                    ' Each draw number is expected once. A repeat would give it two rows that
                    ' share one array slot.
                    DrawNumbers.Add(comp.DrawNumber(Phase, Heat, Lane))
                Next
            Next
        Next

        ' Rows are laid out in list order, so sorting puts them top to bottom by ascending draw
        ' number.
        DrawNumbers.Sort()

        ' CreateControls runs after this and sets the heading and the Save, Cancel and Clear All
        ' captions again, replacing the texts set here.
        ApplyLanguage()

        ' These arrays are indexed by the draw number itself, not by row position, so every draw
        ' number must lie between 0 and TotNumTPIs() + 50. With 20 units the upper bound is 70,
        ' which gives 71 slots.
        ReDim Me.tbox_Number(comp.TotNumTPIs() + 50)
        ReDim Me.cbox_TPIName(comp.TotNumTPIs() + 50)
        ReDim Me.tbox_TPIName(comp.TotNumTPIs() + 50)
        ReDim Me.btn_Clear(comp.TotNumTPIs() + 50)
        ReDim Me.cbox_TPIName_UserFocus(comp.TotNumTPIs() + 50)

        ' Load all available unit names to start with.
        For Each UnitName In comp.AllUnitIDs()
            UnitNamesNotSelected.Add(UnitName)
        Next

        ' Now go through list and remove those already allocated.
        ' This saves time later when creating cbox item lists.
        For Each kvp In Me.wrkDictionary
            ' A value of Nothing compares equal to "" in Visual Basic, so keys cleared to Nothing
            ' count as unallocated. Remove takes only the first match and does nothing if the name
            ' is absent.
            If kvp.Value <> "" Then
                UnitNamesNotSelected.Remove(kvp.Value)
            End If
        Next

        ' Display the draw numbers on the screen.
        Me.CreateControls()

        ' The dictionary indexer throws KeyNotFoundException for a missing key, so the dictionary
        ' must hold an entry for every draw number.
        For Each DrawNumber In DrawNumbers
            ' Then copy any values saved from the display to the local parm array.
            If wrkDictionary(DrawNumber) <> "" Then
                ' Move the Name to the Label box
                cbox_TPIName(DrawNumber).SendToBack()
                ' The name textbox sits at the same point as the combo, and z-order decides which
                ' one shows.
                Me.tbox_TPIName(DrawNumber).BringToFront()
                ' The dictionary holds unit IDs, and the row shows the name from comp.UnitName.
                ' The selection handler turns a picked name back into an ID.
                Me.tbox_TPIName(DrawNumber).Text = comp.UnitName(Me.wrkDictionary(DrawNumber))
                Me.btn_Clear(DrawNumber).Visible = True

            End If
        Next

        ' populate all the combo boxes
        NumberOfUnitNamesNotSelected = Me.UnitNamesNotSelected.Count

        For Each DrawNumber In Me.DrawNumbers
            ' Add all the names not selected to the combo list for the currently selected
            For DrawNumberIndex = 0 To NumberOfUnitNamesNotSelected - 1
                Me.cbox_TPIName(DrawNumber).Items.Add(comp.UnitName(UnitNamesNotSelected(DrawNumberIndex)))
            Next

        Next

        ' Make the fill button available for development only.
        If spDevelopmentPhase Then Me.btn_FillAll.Visible = True

    End Sub
    ' frm Sub level Procedures ==============================================================

    Private Sub ApplyLanguage()
        ' Global procedure to set the Language phrases for all screen controls.

        Me.Text = txtF33T101
        Me.lbl_Heading.Text = txtF33T102
        Me.btn_Save.Text = txtComT001
        Me.btn_Cancel.Text = txtComT011
        Me.btn_ClearAll.Text = txtF33T111

    End Sub
    Private Sub CreateControls()

        '
        ' Variables not to be reset during each pass
        '
        Dim screenFont As Font
        Dim Buttonwidth As Integer
        Dim ButtonHeight As Integer
        Dim numberFormat As String
        Dim displayName As String
        Dim Info1 As String
        Dim Info2 As String
        Dim Info3 As String
        Dim Info4 As String
        ' Screen position
        Dim screenSettings_TopMargin As Integer = 200
        ' Each row puts the number at x 50, the combo and name box at 50 + 30 + 20 = 100, and the
        ' Clear button at 100 + 300 + 20 = 420. Rows start at y 200 and move down 20 + 20 = 40
        ' each.
        Dim screenSettings_LeftMargin As Integer = 50

        '
        ' Variables to be initialized to left margin 
        ' at start of creating each row of control sets
        '
        Dim RowXcoord As Integer

        '
        ' Variables which change during each pass
        '

        Dim RowYcoord As Integer

        ' With constants defining column positions and gap between the middle of a column 
        ' plus the variable defining the top of each 
        ' - calculate the var defining the left corner of the second column


        ' Sizing and gap constants.
        Dim xGap As Integer = 20
        Dim yGap As Integer = 20
        Dim numWidth As Integer = 30
        Dim numHeight As Integer = 20
        Dim nameWidth As Integer = 300
        Dim nameHeight As Integer = 20

        ' Set up the initial screen position values
        Dim ColXcoord As Integer
        Dim ColYcoord As Integer
        RowYcoord = screenSettings_TopMargin

        ' Loop thru the process of making a set of controls for each element in the array.

        For Each DrawNumber In Me.DrawNumbers
            ' First set the width and the L and R margins for calculations for this pass.
            ColXcoord = screenSettings_LeftMargin

            '
            ' <STEP 2>
            ' Create one new textbox per call to this procedure
            ' ----------------------------------------------------------------------------
            '
            Me.tbox_Number(DrawNumber) = New TextBox
            Me.tbox_Number(DrawNumber).Location = New Point(ColXcoord, RowYcoord + 2)
            Me.tbox_Number(DrawNumber).ReadOnly = True
            Me.tbox_Number(DrawNumber).TabStop = False
            numberFormat = "00"
            Me.tbox_Number(DrawNumber).Text = DrawNumber
            Me.tbox_Number(DrawNumber).BorderStyle = BorderStyle.None
            Me.tbox_Number(DrawNumber).BackColor = Me.BackColor
            Me.tbox_Number(DrawNumber).TextAlign = HorizontalAlignment.Right
            screenFont = New Font(spScreenFontName, 12, FontStyle.Bold)
            Me.tbox_Number(DrawNumber).Font = screenFont
            Me.tbox_Number(DrawNumber).Size = New Size(numWidth, numHeight)

            '
            ' <STEP 3> 
            ' Add the new textbox1 to the form
            ' ----------------------------------------------------------------------------
            '
            Me.Controls.Add(Me.tbox_Number(DrawNumber))

            ' Now do a new comboBox
            '
            ' <STEP 4>
            ' Set the Location and the Name property.
            ' ----------------------------------------------------------------------------

            ColXcoord = ColXcoord + numWidth + xGap
            Me.cbox_TPIName(DrawNumber) = New ComboBox
            Me.cbox_TPIName(DrawNumber).Location = New Point(ColXcoord, RowYcoord)
            Me.cbox_TPIName(DrawNumber).Text = ""
            ' The handlers parse Name back to an Integer to find the row, so it must stay the draw
            ' number.
            Me.cbox_TPIName(DrawNumber).Name = DrawNumber
            screenFont = New Font(spScreenFontName, 12, FontStyle.Bold)
            Me.cbox_TPIName(DrawNumber).Font = screenFont
            Me.cbox_TPIName(DrawNumber).Size = New Size(nameWidth, numHeight)
            ' DropDownList lets the user pick only from list items, so the text the selection
            ' handler reads is always a listed name.
            Me.cbox_TPIName(DrawNumber).DropDownStyle = ComboBoxStyle.DropDownList
            Me.cbox_TPIName(DrawNumber).MaxDropDownItems = 30

            ' SelectEventHandler.
            AddHandler cbox_TPIName(DrawNumber).MouseDown, AddressOf Handler_cbox_TPIName_MouseDown
            AddHandler cbox_TPIName(DrawNumber).SelectedIndexChanged, AddressOf Handler_cbox_TPIName_SelectedIndexChanged

            '
            ' <STEP 5> 
            ' Add the combobox to the form.
            ' ----------------------------------------------------------------------------
            '
            Me.Controls.Add(Me.cbox_TPIName(DrawNumber))

            '
            ' <STEP 6>
            ' Create the Text that will be mapped to the combo box after the selection
            ' is made.
            ' ----------------------------------------------------------------------------
            '
            Me.tbox_TPIName(DrawNumber) = New TextBox
            Me.tbox_TPIName(DrawNumber).Location = New Point(ColXcoord, RowYcoord)
            Me.tbox_TPIName(DrawNumber).Font = New Font(spScreenFontName, 12, FontStyle.Bold)
            Me.tbox_TPIName(DrawNumber).Size = New Size(nameWidth, nameHeight)
            Me.tbox_TPIName(DrawNumber).Visible = True
            Me.tbox_TPIName(DrawNumber).SendToBack()
            Me.tbox_TPIName(DrawNumber).ReadOnly = True
            Me.tbox_TPIName(DrawNumber).TabStop = False
            Me.tbox_TPIName(DrawNumber).BackColor = Color.White

            ' Now add the control
            Me.Controls.Add(Me.tbox_TPIName(DrawNumber))

            '
            ' Create the Clear button for the control set
            '
            ColXcoord = ColXcoord + nameWidth + xGap
            Me.btn_Clear(DrawNumber) = New Button
            Me.btn_Clear(DrawNumber).Location = New Point(ColXcoord, RowYcoord)
            Me.btn_Clear(DrawNumber).Text = txtComT052
            Me.btn_Clear(DrawNumber).Name = DrawNumber
            Me.btn_Clear(DrawNumber).AutoSize = True
            ' Hidden until the row has a name allocated.
            Me.btn_Clear(DrawNumber).Visible = False

            ' ClickEventHandler.
            AddHandler btn_Clear(DrawNumber).Click, AddressOf Handler_btn_Clear_Click

            ' Now add the control
            Me.Controls.Add(Me.btn_Clear(DrawNumber))

            '
            ' <STEP 7> 
            ' Increment the row Y coordinate for the next combo, text and buttonwidth set
            ' ----------------------------------------------------------------------------
            '
            RowYcoord = RowYcoord + numHeight + yGap
            ' Bump up the Y coordinate for the next control       
        Next

        Me.lbl_Heading.Text = "Populate the BRADANEX Draw Numbers with " & comp.DisplayTypeSingel(False) & " Names"
        Me.lbl_Heading.Location = New Point(20, 20)
        Me.lbl_Heading.Font = New Font(spScreenFontName, 20, FontStyle.Bold Or FontStyle.Italic)

        Me.tbox_Info.Font = New Font(spScreenFontName, 10, FontStyle.Bold Or FontStyle.Italic)

        '
        '  Now add the Info message
        '

        Me.tbox_Info.Size = New Size(Me.ClientRectangle.Width - 20 - 20, Me.tbox_Info.Height)
        Info1 = "Select the correct " & comp.DisplayTypeSingel(False) & " names from the drop down lists to the right of each drawn number." & vbCrLf
        Info2 = "Press Save when finished and you want to save your choices." & vbCrLf
        Info3 = "Press Cancel if you do not want to save your choices." & vbCrLf
        Info4 = "You may return to this screen as many times you want and make changes."
        Me.tbox_Info.Text = Info1 & Info2 & Info3 & Info4


        '
        '  Now add the buttons
        '
        ' Setup the common characteristics of all buttons
        '
        screenFont = New Font(spScreenFontName, 14, FontStyle.Bold Or FontStyle.Italic)
        Buttonwidth = 190
        ButtonHeight = 55

        Dim ButtonSize As New Size(Buttonwidth, ButtonHeight)

        ' Then apply it to ALL the buttons - wish you could do that thru iterrator
        ' This is stupid but is easier for relocation any buttons.
        Me.btn_Save.Font = screenFont
        Me.btn_Cancel.Font = screenFont
        Me.btn_ClearAll.Font = screenFont
        Me.btn_Save.Size = ButtonSize
        Me.btn_Cancel.Size = ButtonSize
        Me.btn_ClearAll.Size = ButtonSize
        ' The buttons are stacked 20 pixels in from the right edge. With a 728 client width, Save
        ' sits at x 728 - 190 - 20 = 518. Cancel goes at y 200 + 55 + 20 = 275 and Clear All at
        ' 350.
        Me.btn_Save.Location = New Point(Me.ClientRectangle.Width - Me.btn_Save.Width - 20, screenSettings_TopMargin)
        Me.btn_Cancel.Location = New Point(Me.btn_Save.Location.X, Me.btn_Save.Location.Y + Me.btn_Save.Height + 20)
        Me.btn_ClearAll.Location = New Point(Me.btn_Save.Location.X, Me.btn_Cancel.Location.Y + Me.btn_Cancel.Height + 20)

        ' Now apply the Button text.

        Me.btn_Save.Text = "Save && Close"
        Me.btn_Cancel.Text = "Cancel && Close"
        Me.btn_ClearAll.Text = "Clear All"

    End Sub
    Private Sub Handler_tbox_Number_GotFocus(ByVal Sender As Object, ByVal e As EventArgs)

        ' Didnt work when I put it in the control loop in the screen creation, so I put it in the design
        ' of the form, which is a crock. Solution was to move the focus to something already in the 
        ' TAB order ahead of tbox_Number, which is not in the order but will not TAB out of the textbox
        ' if there is no other control ahead of it other than the label.tbox.

        Me.lbl_Heading.Focus()

    End Sub
    ''' <summary>
    ''' The flag is reset before any list changes. Removing the chosen item from this combo's own
    ''' list raises this event again with no item selected, so that second call exits at once.
    ''' </summary>
    Private Sub Handler_cbox_TPIName_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)


        ' Handler reroutes mouse scroll wheel or keyboard key ups to the selectIndex event
        Dim ndx As Integer = CType(CType(Sender, ComboBox).Name, Integer)
        '
        ' Code to do when selected from a combo box - user has selected a TPI name from the control
        ' Will be used by TPI Selections - Heat Allocation - Lane Allocation.
        '

        ' Do not do anything if no item is selected, whether picked by mouse, keyboard or wheel.
        If Me.cbox_TPIName(ndx).SelectedIndex < 0 Then Exit Sub

        ' Set the event triggered value to zero to prevent re-entrancy.
        cbox_TPIName_UserFocus(ndx) = False

        ' Read the name before the removals below, because removing the selected item from this
        ' combo's own list clears its Text.
        Dim SelectedTPI As String = Me.cbox_TPIName(ndx).Text
        Dim DrawNumber As Integer

        ' Remove the selected value from all other lists
        For Each DrawNumber In Me.DrawNumbers
            ' This also removes the name from this combo's own list. A list without the name is
            ' left unchanged.
            Me.cbox_TPIName(DrawNumber).Items.Remove(SelectedTPI)
        Next

        ' Swap the buttonwidth for the editor
        Me.btn_Clear(ndx).Visible = True
        ' Move the Name to the Label box
        cbox_TPIName(ndx).SendToBack()
        Me.tbox_TPIName(ndx).BringToFront()
        Me.tbox_TPIName(ndx).Text = SelectedTPI

        ' Stores the unit ID, not the display name.
        Me.wrkDictionary(ndx) = comp.UnitIdFromUnitName(SelectedTPI)

        ' Move the focus to the next field

        tbox_Number(ndx).Focus()
        ' Leaves the caret at the start with nothing selected.
        tbox_Number(ndx).Select(0, 0)

    End Sub
    Private Sub Handler_btn_Clear_Click(ByVal Sender As Object, ByVal e As EventArgs)

        'Routine to swap the name box back to the combo for this draw number and return the
        'name to all the combo lists.

        Dim ndx As Integer = CType(CType(Sender, Button).Name, Integer)
        Dim insertNotDone As Boolean

        ' Read the name before the textbox is emptied below.
        Dim SelectedTPI As String = Me.tbox_TPIName(ndx).Text

        ' 1. Swap the editor box for the button.
        btn_Clear(ndx).Visible = False
        ' 2. Swap back the combobox to the label
        cbox_TPIName(ndx).BringToFront()
        Me.cbox_TPIName(ndx).Text = ""

        ' Move the Name out of the Label box
        Me.tbox_TPIName(ndx).SendToBack()
        Me.tbox_TPIName(ndx).Text = ""

        ' Add the values to all the other cboxes
        Dim cmbIndex As Integer
        ' Every combo holds the same item list, because a selection removes a name from all of
        ' them and a clear adds it back to all. The count from this row is therefore used for
        ' every combo.
        Dim NumEntries As Integer = cbox_TPIName(ndx).Items.Count
        Dim DrawNumber As Integer

        For Each DrawNumber In Me.DrawNumbers

            insertNotDone = False

            For cmbIndex = 0 To NumEntries - 1

                ' Inserts before the first entry that sorts after the name, so a list already in
                ' order stays in order. For example, "Bo" goes into "Ann", "Cy" at index 1.
                If SelectedTPI < CType(cbox_TPIName(DrawNumber).Items(cmbIndex), String) Then

                    cbox_TPIName(DrawNumber).Items.Insert(cmbIndex, SelectedTPI)

                    insertNotDone = True
                    Exit For
                End If
            Next

            ' No later entry was found, which includes an empty list, so the name is appended.
            If Not insertNotDone Then

                cbox_TPIName(DrawNumber).Items.Add(SelectedTPI)

            End If

        Next

        ' 3. Maintain the real value in the array
        wrkDictionary(ndx) = Nothing

        ' 4. Move the focus to the number box
        Me.tbox_Number(ndx).Focus()
        Me.tbox_Number(ndx).Select(0, 0)

    End Sub

    ' Handlers ==============================================================================

    Private Sub btn_ClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ClearAll.Click

        Dim drawNumber As Integer
        Dim unitnameIndex As Integer
        Dim FinishVal As Integer

        For Each drawNumber In Me.DrawNumbers
            ' First clear the text value
            Me.tbox_TPIName(drawNumber).Text = ""

            ' make the label visible and the buttonwidth invisible.
            ' Essentially reset the control to the starting position.
            cbox_TPIName(drawNumber).BringToFront()
            btn_Clear(drawNumber).Visible = False

            ' Reset all the comboBoxes to be populated with the team names + the select.
            cbox_TPIName(drawNumber).Items.Clear()
            ' Unit indexes run from 1. Every combo is refilled with every unit, and all keys are
            ' set to Nothing after this loop.
            For unitnameIndex = 1 To comp.TotNumTPIs()
                ' Add all the names to the combo list for the currently selected
                cbox_TPIName(drawNumber).Items.Add(comp.UnitName(comp.UnitIdFromIndex(unitnameIndex, 1)))
            Next

        Next

        ' Reset all the TPIs back to unallocated
        For Each drawNumber In Me.DrawNumbers
            ' Nothing counts as unallocated when the form is next shown.
            wrkDictionary(drawNumber) = Nothing
        Next

    End Sub
    Private Sub Handler_cbox_TPIName_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim ndx As Integer = CType(CType(sender, ComboBox).Name, Integer)
        ' Marks a mouse press on this combo. The selection handler acts on any selected item,
        ' with or without a mouse press.
        Me.cbox_TPIName_UserFocus(ndx) = True

    End Sub
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        ' When the form is shown with ShowDialog, setting DialogResult closes it and returns this
        ' value to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ' Thest and development routines
    Private Sub btn_FillAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_FillAll.Click

    End Sub


    Private Sub tbox_Info_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbox_Info.GotFocus

        'make sure the focus has been switched to the frm label to clear the selection.
        ' the tabOrder is not set to focus on the initial textbox control.

        Me.lbl_Heading.Focus()
    End Sub

    ''' <summary>
    ''' DisplayWrkDictionary to list all the contents of the dictionary in a message box.
    ''' Used for debugging only.
    ''' </summary>
    ''' <remarks>
    ''' Should only be called until data entry is Dataset is verified.
    ''' </remarks>
    Private Sub DisplayWrkDictionary()

        Dim wrkDictionaryMsg As String
        Dim PairEntry As System.Collections.Generic.KeyValuePair(Of Integer, String)
        For Each PairEntry In Me.wrkDictionary
            wrkDictionaryMsg = wrkDictionaryMsg + _
                               "Key = " + CStr(PairEntry.Key) + _
                               ", Value = " + PairEntry.Value + vbCrLf
        Next
        MsgBox(wrkDictionaryMsg)

    End Sub

End Class
