' Event handlers on the unit entry form that add one unit, switch rider start numbers on or off,
' renumber them, and switch national flags on or off. Each handler runs the same staged sequence
' steered by one DialogResult variable: check permitted actions, gather input, decide whether the
' Draw or the Online Score Sheets can be adjusted automatically or must be flagged, optionally
' confirm through frm_SaveConfirm1a, change the data in Comp, release open forms, carry changes
' forward, then verify, refresh the main menu and write the competition file. A Cancel at any
' stage skips the data-changing stages, yet VerifyUnitNamesIntegrity and the focus step at the end
' still run. State is shared through Comp, lcCurrentlyDisplayedTPI, the sp_ flags and the button
' array btn_TpiNum.
Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

#Region "GLOBAL VARIABLES"

#End Region


#Region "Code excuted when clicking on a bittons ..."

    ''' <summary>
    ''' Adds one unit: frm_TPIa collects the new name, the Draw is then either auto-adjusted or
    ''' flagged, Online Score Sheets are flagged, and after an optional confirmation the unit gets a
    ''' fresh ID, its name and, if enabled, start numbers. The new unit is then displayed, the file
    ''' is saved, and focus moves to its button.
    ''' </summary>
    Private Sub btn_AddNewUnit_Click(sender As System.Object, e As System.EventArgs) Handles btn_AddNewUnit.Click

        'Constants for info when closing the Form
        Const ObjectType As Integer = 1

        'Variables required for the calls to the SaveConfirm1 form and the ReleaseOpenForms routines.
        Dim Other1_IsUpdated, Other2_IsUpdated, Draw_IsUpdated, OSS_IsUpdated, Other3_IsUpdated, Other4_IsUpdated As Boolean
        ' MustBeUpdated marks a dependent form that cannot be adjusted automatically, so the user
        ' must confirm. Update marks one that will be adjusted automatically. The IsUpdated flags
        ' are raised for either case and decide whether the open forms are released.
        Dim Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, Other3_MustBeUpdated, Other4_MustBeUpdated As Boolean
        Dim Other1_Update, Other2_Update, Draw_Update, OSS_Update As Boolean

        ' Index 4 holds the Draw reason and index 5 the Online Score Sheets reason, matching the
        ' FormIsSaved indices tested below. The array goes unchanged to frm_SaveConfirm1a, and
        ' unset slots stay Nothing.
        Dim ItemCausedMode(0 To 5) As String

        'Relevant info to BringFoewardChanges Routines
        Dim KeyInfoAction As String = ""  'Possible values: Add, Del, Edit, Sort
        ' Nothing for an Add until the new unit exists; it is then set to the new unique ID before
        ' BringForewardChangesToDraw receives it.
        Dim KeyInfoBefore As String = ""
        Dim KeyInfoAfter As String = ""   'Alway "" for TPI forms.

        'Relevant info the Response MessageBox
        Dim FormName As String = "Add One Partisipant"

        'Work fields
        Dim Form_ReponseFromUser As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        ' Both are assigned only on the OK path; NewUniqueID is filled during the update stage.
        Dim NewUniqueID As String = Nothing
        Dim NewName As String = Nothing


        'We don's want to start by message after message if/at the end we know we have somethig to report. Collect the message here an rpt at the very end


        '##########  CHECK VIOLATIOS OF PERMITTED ACTIONS
        If PreFormsClosed(ObjectType) Then
            ' Forcing Cancel here skips every later stage except the name integrity check and the
            ' focus step.
            PreFormsClosedMsg()
            Form_ReponseFromUser = Windows.Forms.DialogResult.Cancel
        End If

        '##########   GET DATA FROM USER
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            ' TPI_Info is shared with the dialog. Slot 1 passes the mode "Add" in, and slot 2 is
            ' read back as the new name when the dialog returns OK.
            Dim TPI_Info(0 To 2) As String
            TPI_Info(1) = "Add"

            ' Filled from index 1, so index 0 stays Nothing and three units give names at indexes
            ' 1 to 3. The entries are unit names, not IDs. The loop relies on AllUnitIDs yielding
            ' no more entries than TotNumTPIs, otherwise the index runs past the array end.
            Dim ItemIDs(0 To M3b.Comp.TotNumTPIs()) As String
            Dim i As Integer = 1
            For Each TpiId As String In M3b.Comp.AllUnitIDs
                ItemIDs(i) = M3b.Comp.UnitName(TpiId)
                i += 1
            Next
            Dim AddOneUnitForm As New frm_TPIa(TPI_Info, ItemIDs)
            ' The result is kept before Dispose, so the dialog object is not needed after this
            ' line.
            Form_ReponseFromUser = AddOneUnitForm.ShowDialog()
            AddOneUnitForm.Dispose()
            If Form_ReponseFromUser = Windows.Forms.DialogResult.OK Then
                NewName = TPI_Info(2)
            ElseIf Form_ReponseFromUser = Windows.Forms.DialogResult.Cancel Then
                'No Action needed
            Else
                ' Any result other than OK or Cancel shows the message only under tpAutoTest, then
                ' the End statement terminates the whole application at once.
                If tpAutoTest Then
                    MsgBox("Internal Error")
                End If
                End
            End If
        End If  '(Form_ReponseFromUser <> DialogResult.Cancel)

        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            'NOTHING
        End If

        '##########   USER ACTION REQUIRED ?
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then

            'CONTEXT SENSITIVE CODE TO CHECK IF WE NEED INPUT FROM USER

            ' CODE UNIQUE TO ATHLETES
            If Comp.FormIsSaved(4) Then
                ' Each heat holds at most 8 lines. TotNumTPIs still counts the units before the
                ' new one is added. For example, with 3 heats the limit is 24: at 24 units the
                ' Draw is flagged for the user, and at 23 it is adjusted automatically.
                If Comp.TotNumTPIs() = (Comp.NumHeats(1) * 8) Then
                    Draw_MustBeUpdated = True
                    ItemCausedMode(4) = "All heats have already the maximum allowed number of lines."
                Else
                    Draw_Update = True
                    KeyInfoAction = "Add"
                    ' An Add carries no prior key, and KeyInfoAfter stays empty on this form.
                    KeyInfoBefore = Nothing
                    KeyInfoAfter = ""
                End If
            End If

            'GENERAL CODE
            If Comp.FormIsSaved(5) Then
                ' The Online Score Sheets cannot take changes automatically, so a saved sheet
                ' always requires the user's confirmation.
                OSS_MustBeUpdated = True
                ItemCausedMode(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            ' Both the automatic and the flagged case count as updated, which later triggers
            ' ReleaseOpenForms1 and ReleaseOpenForms2.
            If Draw_Update Or Draw_MustBeUpdated Then
                Draw_IsUpdated = True
            End If

            If OSS_Update Or OSS_MustBeUpdated Then
                OSS_IsUpdated = True
            End If

            'FORM REPONSE AREA

            If Other1_MustBeUpdated Or Other2_MustBeUpdated Or Draw_MustBeUpdated Or OSS_MustBeUpdated Then
                ' Shown only when something must be updated by hand. Its result replaces the
                ' response, so Cancel here abandons the add before any data changes.
                Dim SaveConfirm1Form As New frm_SaveConfirm1a(Me.Name, Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, ItemCausedMode)
                Form_ReponseFromUser = SaveConfirm1Form.ShowDialog()
                SaveConfirm1Form.Dispose()
            End If
        End If  '(Form_ReponseFromUser <> DialogResult.Cancel)

        If Form_ReponseFromUser = Windows.Forms.DialogResult.Cancel Then
            'Then nothings needs to be updated
        End If


        '###################################################################################
        '###########.  UPDATE DATA
        '###################################################################################
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then

            ' *** 4 ***  CREATE A NEW TPI INPUT FORM
            NewUniqueID = Comp.NextFreeUnitID()

            ' The ID is registered first, then the name and start numbers are written against it.
            Comp.AddNewUniqueUnitID(NewUniqueID)
            Comp.UnitName(NewUniqueID) = NewName
            If Comp.UseRiderStartNumbers Then
                ' Each rider of the unit draws the next free number, so a unit of 2 riders makes
                ' two calls.
                For counter As Integer = 1 To Comp.NumRidersInUnit()
                    Comp.RiderStartNumber(NewUniqueID, counter) = Comp.NextFreeRiderStartNumber()
                Next
            End If

            KeyInfoBefore = NewUniqueID
            ' The button panel is rebuilt so the new unit gets a button before it becomes the
            ' displayed unit.
            CreateTpiButtonPanel()
            RePos_FormDataButtonsPanel()
            ' The new unit is taken to be last in index order: after adding a fourth unit the
            ' displayed index becomes 4.
            lcCurrentlyDisplayedTPI = Comp.TotNumTPIs()
            PopulateIndPairTeam(NewUniqueID)
        End If

        '###########. RELEASE FROM ALL OPEN FORMS
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            If (Other1_IsUpdated = True) Or (Other2_IsUpdated = True) Or (Draw_IsUpdated = True) Or (OSS_IsUpdated = True) Then
                ReleaseOpenForms1(Me.Name, ObjectType, Other1_IsUpdated, Other2_IsUpdated, Draw_IsUpdated, OSS_IsUpdated, Other3_IsUpdated, Other4_IsUpdated)
                ReleaseOpenForms2(Me.Name, ObjectType, Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, Other3_MustBeUpdated, Other4_MustBeUpdated)
            End If
        End If  '(Form_ReponseFromUser <> DialogResult.Cancel)

        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            If Draw_Update Then
                ' Runs only when the Draw could be adjusted automatically; KeyInfoBefore now holds
                ' the new unit's ID.
                BringForewardChangesToDraw(KeyInfoAction, KeyInfoBefore, KeyInfoAfter)
            End If

            If OSS_Update Then
                BringForewardChangesToOSS()
            End If

            '###########.   MESSAGE TO THE USER
            If Draw_Update Then
                ' Told after the change is applied, so the user checks the adjusted Draw.
                Dim Heading, MsgLine1, MsgLine2 As String

                Heading = "The Draw was Adjusted"
                MsgLine1 = "The Draw was automatically adjusted acording to your last change." & vbCrLf & vbCrLf
                MsgLine2 = "It is recomended that you verify the Draw before using it."
                MessageBox.Show(MsgLine1 & MsgLine2, Heading, MessageBoxButtons.OK, _
                                MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If

        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            ' Data is verified and the menu refreshed before the file is written, and nothing is
            ' persisted on Cancel.
            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("AddOne")
            DumpControlCoordinates()
        End If

        ' Runs even after Cancel. When no unit exists there is no unit button to focus, so the
        ' heading label takes focus instead.
        VerifyUnitNamesIntegrity()
        If Comp.TotNumTPIs() > 0 Then
            btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
        Else
            lbl_Heading.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Add-unit flow keyed on OK and None results. When nothing must be updated by hand it either
    ''' proceeds silently, if spDisSaveMsg1 is set, or asks through frm_SaveConfirm2. Open forms are
    ''' released before the data changes, and the Draw message honours spDisSaveMsg2.
    ''' </summary>
    Private Sub btn_AddNewUnit_Click_OLD(sender As System.Object, e As System.EventArgs)

        'Constants for info when closing the Form
        Const ObjectType As Integer = 1

        'Variables required for the calls to the SaveConfirm1 form and the ReleaseOpenForms routines.
        Dim Other1_IsUpdated, Other2_IsUpdated, Draw_IsUpdated, OSS_IsUpdated, Other3_IsUpdated, Other4_IsUpdated As Boolean
        Dim Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, Other3_MustBeUpdated, Other4_MustBeUpdated As Boolean
        Dim Other1_Update, Other2_Update, Draw_Update, OSS_Update As Boolean

        Dim ItemCausedMode(0 To 5) As String

        'Relevant info to BringFoewardChanges Routines
        Dim KeyInfoAction As String = ""  'Possible values: Add, Del, Edit, Sort
        Dim KeyInfoBefore As String = ""
        Dim KeyInfoAfter As String = ""   'Alway "" for TPI forms.

        'Relevant info the Response MessageBox
        Dim FormName As String = "Add One Partisipant"

        'Work fields
        Dim Form_ReponseFromUser As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Dim OldName As String = ""
        Dim NewName As String = ""
        Dim NewUniqueID As String
        Dim i As Integer


        '##########  CHECK VIOLATIOS OF PERMITTED ACTIONS
        If PreFormsClosed(ObjectType) Then
            PreFormsClosedMsg()
            Form_ReponseFromUser = Windows.Forms.DialogResult.Cancel
        End If

        '##########   GET DATA FROM USER
        If Form_ReponseFromUser = Windows.Forms.DialogResult.None Then
            Dim TPI_Info(0 To 2) As String
            TPI_Info(1) = "Add"

            ' Same layout as the list above: unit names start at index 1 and index 0 stays
            ' Nothing.
            Dim ItemIDs(0 To M3b.Comp.TotNumTPIs()) As String
            i = 1
            For Each TpiId As String In M3b.Comp.AllUnitIDs
                ItemIDs(i) = M3b.Comp.UnitName(TpiId)
                i += 1
            Next
            Dim AddOneUnitForm As New frm_TPIa(TPI_Info, ItemIDs)
            Form_ReponseFromUser = AddOneUnitForm.ShowDialog()
            ' A result other than OK or Cancel shows a message and continues, but every later
            ' stage requires OK or None, so no data changes.
            If Form_ReponseFromUser = Windows.Forms.DialogResult.OK Then
                NewName = TPI_Info(2)
            ElseIf Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
                MsgBox("Internal Error")
            End If
        End If

        '##########   USER ACTION REQUIRED ?
        If Form_ReponseFromUser = Windows.Forms.DialogResult.OK Then

            ' CODE UNIQUE TO ATHLETES
            If Comp.FormIsSaved(4) Then
                If Comp.TotNumTPIs() = (Comp.NumHeats(1) * 8) Then
                    Draw_MustBeUpdated = True
                    ItemCausedMode(4) = "All heats have already the maximum allowed number of lines."
                Else
                    Draw_Update = True
                    KeyInfoAction = "Add"
                    KeyInfoBefore = Nothing
                    KeyInfoAfter = ""
                End If
            End If

            'GENERAL CODE
            If Comp.FormIsSaved(5) Then
                OSS_MustBeUpdated = True
                ItemCausedMode(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If Draw_Update Or Draw_MustBeUpdated Then
                Draw_IsUpdated = True
            End If

            If OSS_Update Or OSS_MustBeUpdated Then
                OSS_IsUpdated = True
            End If
        End If

        'FORM REPONSE AREA
        If Form_ReponseFromUser = Windows.Forms.DialogResult.OK Or Form_ReponseFromUser = Windows.Forms.DialogResult.None Then
            ' There are three routes: a forced confirmation when something must be updated, silent
            ' acceptance when spDisSaveMsg1 is set, or the general confirmation dialog.
            If Other1_MustBeUpdated Or Other2_MustBeUpdated Or Draw_MustBeUpdated Or OSS_MustBeUpdated Then
                Dim SaveConfirm1Form As New frm_SaveConfirm1a(Me.Name, Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, ItemCausedMode)
                Form_ReponseFromUser = SaveConfirm1Form.ShowDialog()
                SaveConfirm1Form.Dispose()
            ElseIf spDisSaveMsg1 Then
                Form_ReponseFromUser = Windows.Forms.DialogResult.OK
            Else
                ' Response is shared with frm_SaveConfirm2. If the dialog sets element 0 to True,
                ' spDisSaveMsg1 is set and later calls take the silent route.
                Dim Response() As Boolean
                ReDim Response(0)
                Dim SaveConfirm2Form As New frm_SaveConfirm2(Me.Name, "N/A", FormName, Response)
                Form_ReponseFromUser = SaveConfirm2Form.ShowDialog()
                SaveConfirm2Form.Dispose()
                If Response(0) Then
                    spDisSaveMsg1 = True
                End If
            End If
        End If

        '###########. RELEASE FROM ALL OPEN FORMS
        If Form_ReponseFromUser = Windows.Forms.DialogResult.OK Then
            ' Here the release happens before the unit is created, in contrast with the order used
            ' in btn_AddNewUnit_Click.
            If (Other1_IsUpdated = True) Or (Other2_IsUpdated = True) Or (Draw_IsUpdated = True) Or (OSS_IsUpdated = True) Then
                ReleaseOpenForms1(Me.Name, ObjectType, Other1_IsUpdated, Other2_IsUpdated, Draw_IsUpdated, OSS_IsUpdated, Other3_IsUpdated, Other4_IsUpdated)
                ReleaseOpenForms2(Me.Name, ObjectType, Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, Other3_MustBeUpdated, Other4_MustBeUpdated)
            End If
        End If

        '###################################################################################
        '###########.  UPDATE DATA
        '###################################################################################
        If Form_ReponseFromUser = Windows.Forms.DialogResult.OK Then

            NewUniqueID = Comp.NextFreeUnitID()

            Comp.AddNewUniqueUnitID(NewUniqueID)
            CreateTpiButtonPanel()
            RePos_FormDataButtonsPanel()
            ' With at least one unit now present, the data panel and the delete and sort buttons
            ' become usable.
            pnl_FormDataInfo.Visible = True
            btn_DeleteDisplayedTPI.Enabled = True
            btn_DeleteAll.Enabled = True
            btn_Sort.Enabled = True

            KeyInfoBefore = NewUniqueID
            Comp.UnitName(NewUniqueID) = NewName
            If Comp.UseRiderStartNumbers Then
                For i = 1 To Comp.NumRidersInUnit()
                    Comp.RiderStartNumber(NewUniqueID, i) = Comp.NextFreeRiderStartNumber()
                Next
            End If
            PopulateIndPairTeam(NewUniqueID)

            If Draw_Update Then
                BringForewardChangesToDraw(KeyInfoAction, KeyInfoBefore, KeyInfoAfter)
            End If

            If OSS_Update Then
                BringForewardChangesToOSS()
            End If

            VerifyData()
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()

        ElseIf Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            ' The DialogResult is concatenated as its numeric value, so the message shows a number
            ' such as 0.
            MsgBox("Internal Error! Invalid UserResponce in <" & FormName & ">" & vbNewLine & vbNewLine & _
                   "UserResponce = " & Form_ReponseFromUser)
        End If

        '###################################################################################
        '###########.   MESSAGE TO THE USER
        '###################################################################################
        If spDisSaveMsg2 = False AndAlso Form_ReponseFromUser = Windows.Forms.DialogResult.OK And Draw_Update Then
            ' The notice is suppressed once spDisSaveMsg2 is set.
            Dim Heading, MsgLine1, MsgLine2 As String

            Heading = "The Draw was Adjusted"
            MsgLine1 = "The Draw was automatically adjusted acording to your last change." & vbCrLf & vbCrLf
            MsgLine2 = "It is recomended that you verify the Draw before using it."
            MessageBox.Show(MsgLine1 & MsgLine2, Heading, MessageBoxButtons.OK, _
                            MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        ' These run on every path, including Cancel.
        DumpSnapShotFormInfo("AddOne")
        DumpNewUserInputControlInfoTPI("AFTER")
        VerifyUnitNamesIntegrity()
        If Comp.TotNumTPIs() > 0 Then
            ' Focus goes to the highest-numbered button, which is the new unit after a successful
            ' add.
            btn_TpiNum(Comp.TotNumTPIs()).Focus()
        Else
            lbl_Heading.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Switching start numbers on opens frm_03TPIConfStNum. On OK it stores the chosen start value
    ''' and numbers every rider of every unit; if that dialog is cancelled, or the box is unchecked,
    ''' numbering is turned off and all numbers are cleared. No MustBeUpdated flag is raised here,
    ''' so the path runs straight to the update stage.
    ''' </summary>
    Private Sub chbox_UseStartNumbers_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chbox_UseStartNumbers.CheckedChanged

        ' Guards against the event raised while the form is still being built.
        If sp_FormIsLoading(3) Then
            Exit Sub     'SOME WHY THE EVENT IS EXECUTED WHEN THE FORM IS LOADING and the object is created
        End If

        'Constants for info when closing the Form
        Const ObjectType As Integer = 1

        'Variables required for the calls to the SaveConfirm1 form and the ReleaseOpenForms routines.
        Dim Other1_IsUpdated, Other2_IsUpdated, Draw_IsUpdated, OSS_IsUpdated, Other3_IsUpdated, Other4_IsUpdated As Boolean
        Dim Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, Other3_MustBeUpdated, Other4_MustBeUpdated As Boolean
        Dim Other1_Update, Other2_Update, Draw_Update, OSS_Update As Boolean

        Dim ItemCausedMode(0 To 5) As String

        'Relevant info to BringFoewardChanges Routines
        Dim KeyInfoAction As String = ""  'Possible values: Add, Del, Edit, Sort
        Dim KeyInfoBefore As String = ""
        Dim KeyInfoAfter As String = ""   'Alway "" for TPI forms.

        'Relevant info the Response MessageBox
        Dim FormName As String = "Enable or Disable the use of Rider Start Numbers"

        'Work fields
        Dim Form_ReponseFromUser As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None


        '##########  CHECK VIOLATIOS OF PERMITTED ACTIONS
        PreFormsClosed(ObjectType)

        ' ##########  GET DATA FROM USER
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            'NOTHING - NOT REQUIRED for this setting
        End If  '(Form_ReponseFromUser <> DialogResult.Cancel)

        '##########   USER ACTION REQUIRED ?
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            'NOTHING - NOT REQUIRED for this setting
        End If  '(Form_ReponseFromUser <> DialogResult.Cancel)

        'FORM REPONSE AREA
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            If Other1_MustBeUpdated Or Other2_MustBeUpdated Or Draw_MustBeUpdated Or OSS_MustBeUpdated Then
                Dim SaveConfirm1Form As New frm_SaveConfirm1a(Me.Name, Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, ItemCausedMode)
                Form_ReponseFromUser = SaveConfirm1Form.ShowDialog()
                SaveConfirm1Form.Dispose()
            End If
        End If

        If Form_ReponseFromUser = Windows.Forms.DialogResult.Cancel Then
            ' On Cancel the checkbox is put back to its state before the click.
            chbox_UseStartNumbers.Checked = Not chbox_UseStartNumbers.Checked
        End If


        '###################################################################################
        '###########.  UPDATE DATA
        '###################################################################################
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            If chbox_UseStartNumbers.Checked Then
                ' The chosen starting number comes back through the dialog's AccessibleName
                ' property.
                Dim NumberConfForm As New frm_03TPIConfStNum
                NumberConfForm.ShowDialog()
                If NumberConfForm.DialogResult = Windows.Forms.DialogResult.OK Then
                    Comp.UseRiderStartNumbers = True
                    Comp.RiderStartNumberStart = NumberConfForm.AccessibleName
                    ' Renumbering walks AllUnitIDs in order, one call per rider. For example, 3
                    ' units of 2 riders make 6 calls to NextFreeRiderStartNumber.
                    For Each TpiId As String In Comp.AllUnitIDs
                        For counter As Integer = 1 To Comp.NumRidersInUnit()
                            Comp.RiderStartNumber(TpiId, counter) = Comp.NextFreeRiderStartNumber()
                        Next
                    Next
                    ' Refreshes the displayed unit so its new numbers appear.
                    PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))
                    btn_ReconfigureStartNumbers.Visible = True
                Else
                    ' if the start Number Configuration forms is cancelled or X'ed out, set  chbox_UseStartNumbers.Checked - Falses
                    chbox_UseStartNumbers.Checked = False
                    ' Unchecking from code raises CheckedChanged again, so unless
                    ' sp_FormIsLoading(3) is set this handler re-enters and runs its unchecked
                    ' branch, including the save, before this call continues.
                    Comp.UseRiderStartNumbers = False
                    btn_ReconfigureStartNumbers.Visible = False
                    ' Turning numbering off discards every stored number, so switching it back on
                    ' later numbers all riders from the new starting value.
                    Comp.ClearAllRiderStartNumbers()
                    PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))
                End If
                NumberConfForm.Dispose()

            Else '  i.e chbox_UseStartNumbers.Checked = False
                ' The box is already unchecked on this branch, so no further CheckedChanged event
                ' is raised.
                chbox_UseStartNumbers.Checked = False
                Comp.UseRiderStartNumbers = False
                btn_ReconfigureStartNumbers.Visible = False
                Comp.ClearAllRiderStartNumbers()
                PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))
            End If
        End If  '(Form_ReponseFromUser <> DialogResult.Cancel)

        '###########. RELEASE FROM ALL OPEN FORMS
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            If (Other1_IsUpdated = True) Or (Other2_IsUpdated = True) Or (Draw_IsUpdated = True) Or (OSS_IsUpdated = True) Then
                ReleaseOpenForms1(Me.Name, ObjectType, Other1_IsUpdated, Other2_IsUpdated, Draw_IsUpdated, OSS_IsUpdated, Other3_IsUpdated, Other4_IsUpdated)
                ReleaseOpenForms2(Me.Name, ObjectType, Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, Other3_MustBeUpdated, Other4_MustBeUpdated)
            End If
        End If  '(Form_ReponseFromUser <> DialogResult.Cancel)

        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            'NOTHING
        End If

        '###################################################################################
        '###########.   MESSAGE TO THE USER
        '###################################################################################
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            ' The settings change is verified and written to the competition file only when not
            ' cancelled.
            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("RiderStartNum")
            DumpControlCoordinates()
        End If

        VerifyUnitNamesIntegrity()
        If Comp.TotNumTPIs() > 0 Then
            btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
        Else
            lbl_Heading.Focus()

        End If

    End Sub
    Private Sub chbox_UseStartNumbers_CheckedChangedOLD(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Renumbers every rider from a new starting value chosen in frm_03TPIConfStNum, leaving
    ''' UseRiderStartNumbers as it is. The result of that dialog is not stored in
    ''' Form_ReponseFromUser, so the verify and save steps run even when the dialog is cancelled and
    ''' no numbers change.
    ''' </summary>
    Private Sub btn_ReconfigureStartNumbers_Click(sender As System.Object, e As System.EventArgs) Handles btn_ReconfigureStartNumbers.Click

        'Constants for info when closing the Form
        Const ObjectType As Integer = 1

        'Variables required for the calls to the SaveConfirm1 form and the ReleaseOpenForms routines.
        Dim Other1_IsUpdated, Other2_IsUpdated, Draw_IsUpdated, OSS_IsUpdated, Other3_IsUpdated, Other4_IsUpdated As Boolean
        Dim Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, Other3_MustBeUpdated, Other4_MustBeUpdated As Boolean
        Dim Other1_Update, Other2_Update, Draw_Update, OSS_Update As Boolean

        Dim ItemCausedMode(0 To 5) As String

        'Relevant info to BringFoewardChanges Routines
        Dim KeyInfoAction As String = ""  'Possible values: Add, Del, Edit, Sort
        Dim KeyInfoBefore As String = ""
        Dim KeyInfoAfter As String = ""   'Alway "" for TPI forms.

        'Relevant info the Response MessageBox
        Dim FormName As String = "Reconfigure Start Numbers"

        'Work fields
        Dim Form_ReponseFromUser As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None


        '##########  CHECK VIOLATIOS OF PERMITTED ACTIONS
        PreFormsClosed(ObjectType)

        ' ##########  GET DATA FROM USER
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            'NOTHING - NOT REQUIRED for this setting
        End If  '(Form_ReponseFromUser <> DialogResult.Cancel)

        '##########   USER ACTION REQUIRED ?
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            'NOTHING - NOT REQUIRED for this setting
        End If  '(Form_ReponseFromUser <> DialogResult.Cancel)

        'FORM REPONSE AREA
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            If Other1_MustBeUpdated Or Other2_MustBeUpdated Or Draw_MustBeUpdated Or OSS_MustBeUpdated Then
                Dim SaveConfirm1Form As New frm_SaveConfirm1a(Me.Name, Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, ItemCausedMode)
                Form_ReponseFromUser = SaveConfirm1Form.ShowDialog()
                SaveConfirm1Form.Dispose()
            End If
        End If

        If Form_ReponseFromUser = Windows.Forms.DialogResult.Cancel Then
            'Then nothings needs to be updated
        End If


        '###################################################################################
        '###########.  UPDATE DATA
        '###################################################################################
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            Dim NumberConfForm As New frm_03TPIConfStNum
            NumberConfForm.ShowDialog()
            ' Only an OK from the dialog changes the starting value and the numbers.
            If NumberConfForm.DialogResult = Windows.Forms.DialogResult.OK Then
                ' We don't change .UseRiderStartNumbers
                ' We don't call      Comp.ClearAllRiderStartNumbers()
                Comp.RiderStartNumberStart = NumberConfForm.AccessibleName
                ' Every unit is renumbered in AllUnitIDs order, one NextFreeRiderStartNumber call
                ' per rider.
                For Each TpiId As String In Comp.AllUnitIDs
                    For counter As Integer = 1 To Comp.NumRidersInUnit()
                        Comp.RiderStartNumber(TpiId, counter) = Comp.NextFreeRiderStartNumber()
                    Next
                Next
                PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))
            End If
            NumberConfForm.Dispose()
        End If  '(Form_ReponseFromUser <> DialogResult.Cancel)

        '###########. RELEASE FROM ALL OPEN FORMS
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            If (Other1_IsUpdated = True) Or (Other2_IsUpdated = True) Or (Draw_IsUpdated = True) Or (OSS_IsUpdated = True) Then
                ReleaseOpenForms1(Me.Name, ObjectType, Other1_IsUpdated, Other2_IsUpdated, Draw_IsUpdated, OSS_IsUpdated, Other3_IsUpdated, Other4_IsUpdated)
                ReleaseOpenForms2(Me.Name, ObjectType, Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, Other3_MustBeUpdated, Other4_MustBeUpdated)
            End If
        End If  '(Form_ReponseFromUser <> DialogResult.Cancel)

        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            'NOTHING
        End If

        '###################################################################################
        '###########.   MESSAGE TO THE USER
        '###################################################################################
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            ' Runs whenever this handler is not cancelled, whether or not the numbers changed.
            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("ReconfStartNum")
            DumpControlCoordinates()
        End If

        VerifyUnitNamesIntegrity()
        If Comp.TotNumTPIs() > 0 Then
            btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
        Else
            lbl_Heading.Focus()
        End If
    End Sub

    Private Sub btn_ReconfigureStartNumbersOLD_Click(sender As System.Object, e As System.EventArgs)

    End Sub
#End Region

#Region "Code excuted when clicking Yes/No checkboxes ..."

    ''' <summary>
    ''' Skips the event raised while the form is still being built, then passes the new checked
    ''' state to the flag-processing routine.
    ''' </summary>
    Private Sub chbox_UseNationality_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chbox_UseNationality.CheckedChanged

        If sp_FormIsLoading(3) Then
            Exit Sub     'SOME WHY THE EVENT IS EXECUTED WHEN THE FORM IS LOADING and the object is created
        End If

        Dim CheckStatus As Boolean = CType(sender, CheckBox).Checked ' True if CheckBox is checked
        ProcessUserInputAttachFlags(CheckStatus)
    End Sub

    ''' <summary>
    ''' Turning flags on shows the manual attach button and, when units exist, builds a lookup of
    ''' flag names to files from the flags folder. It then matches each unit's nationality, reports
    ''' the units left without a flag, and offers to set the nationality from unit names that match
    ''' a flag name. Turning flags off only hides the button; in both cases the panels are
    ''' redisplayed and the file is saved.
    ''' </summary>
    Private Sub ProcessUserInputAttachFlags(ByVal newValue As Boolean)

        ' Constants for info when closing the Form
        Const ObjectType As Integer = 1

        'Variables required for the calls to the SaveConfirm1 form and the ReleaseOpenForms routines.
        Dim Other1_IsUpdated, Other2_IsUpdated, Draw_IsUpdated, OSS_IsUpdated, Other3_IsUpdated, Other4_IsUpdated As Boolean
        Dim Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, Other3_MustBeUpdated, Other4_MustBeUpdated As Boolean
        Dim Other1_Update, Other2_Update, Draw_Update, OSS_Update As Boolean

        Dim ItemCausedMode(0 To 5) As String

        'Relevant info to BringFoewardChanges Routines
        Dim KeyInfoAction As String = ""  'Possible values: Add, Del, Edit, Sort
        Dim KeyInfoBefore As String = ""  'Possible values: Add:<Nill> - Del:<NotNill> - Edit:<NotNill> - Sort:<Nill>
        Dim KeyInfoAfter As String = ""   'Alway "" for TPI forms.

        'Relevant info the Response MessageBox
        Dim FormName As String = "Use National Flags"


        'Work fields
        Dim Form_ReponseFromUser As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None

        'We don's want to start by message after message if/at the end we know we have somethig to report. Collect the message here an rpt at the very end


        '##########   GET DATA FROM USER
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            'NOTHING - NOT REQUIRED for this form
        End If


        '##########   USER ACTION REQUIRED ?
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            'NOTHING - NOT REQUIRED for this form
        End If

        'FORM REPONSE AREA
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            If Other1_MustBeUpdated Or Other2_MustBeUpdated Or Draw_MustBeUpdated Or OSS_MustBeUpdated Then
                Dim SaveConfirm1Form As New frm_SaveConfirm1a(Me.Name, Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, ItemCausedMode)
                Form_ReponseFromUser = SaveConfirm1Form.ShowDialog()
                SaveConfirm1Form.Dispose()
            End If
        End If

        If Form_ReponseFromUser = Windows.Forms.DialogResult.Cancel Then
            ' On Cancel the checkbox is restored to the opposite of the requested value.
            chbox_UseNationality.Checked = Not newValue
        End If

        '###################################################################################
        '###########.  UPDATE DATA
        '###################################################################################
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            If newValue Then
                Comp.UseNationalFlags = True
                btn_AttachFlagManually.Visible = True
                '  ONLY IF WE HAVE AT LEAST ONE ENTRY!
                If Comp.TotNumTPIs() > 0 Then
                    Dim strFlags() As String
                    ' A missing flags folder makes GetFiles throw, and nothing in this routine
                    ' catches it.
                    strFlags = System.IO.Directory.GetFiles(spNationalFlagsFolder)
                    For Each FileName As String In strFlags
                        ' The key is the file name without extension, with underscores turned into
                        ' spaces, and the value is the full path. For example,
                        ' Flags\New_Zealand.png becomes the key "New Zealand".
                        Flag.FileName(Replace(System.IO.Path.GetFileNameWithoutExtension(FileName), "_", " ")) = FileName
                    Next

                    'Loop through all items and assing flag based on Nationality
                    Dim NoNationality As New List(Of String)
                    Dim NoNationalityStr As String = ""
                    Dim TmpNationalFlagFileName As String
                    For Each TpiId As String In Comp.AllUnitIDs
                        ' A null or empty lookup result means no flag matched. For a Pair, rider 2
                        ' is checked only when rider 1 matched, so each unit is listed at most
                        ' once.
                        TmpNationalFlagFileName = Flag.FileName(Comp.Nationality(TpiId, 1))
                        If String.IsNullOrEmpty(TmpNationalFlagFileName) Then
                            NoNationality.Add(TpiId)
                        ElseIf (Comp.Type = "Pair") Then
                            TmpNationalFlagFileName = Flag.FileName(Comp.Nationality(TpiId, 2))
                            If String.IsNullOrEmpty(TmpNationalFlagFileName) Then
                                NoNationality.Add(TpiId)
                            End If
                        End If
                    Next
                    ' Refreshes the displayed unit so its flag appears before the summary message.
                    PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))
                    If (NoNationality.Count = 0) Then
                        Dim Hding As String = "All " & Comp.DisplayTypePlural(False) & " were assigned a Flag"
                        Dim MsgStr1 As String = "All the " & Comp.DisplayTypePlural(False) & " where automatically assigned a National Flag based on their Nationality." & vbNewLine + vbNewLine
                        Dim MsgStr2 As String = "However, you should step through all the " & Comp.DisplayTypePlural(False) & " to ensure they all have been assigned the correct National Flag." & vbNewLine + vbNewLine
                        Dim MsgStr3 As String = "Use the button 'Attach National Flag Manually' to correct or add a National Flag."
                        MessageBox.Show(MsgStr1 & MsgStr2 & MsgStr3, Hding, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        For Each TpiId As String In NoNationality
                            NoNationalityStr &= Comp.UnitName(TpiId) & ", "
                        Next
                        Dim Hding As String = "Some " & Comp.DisplayTypePlural(False) & " where not assigned a Flag"
                        Dim MsgStr1 As String = "The following " & Comp.DisplayTypePlural(False) & " where not automatically assigned a National Flag based on their Nationality." & vbNewLine + vbNewLine
                        ' LSet trims the trailing ", ". For example, "Anna, Ben, " has length 11,
                        ' is cut to 9 and shows "Anna, Ben". This list is never empty here, so the
                        ' length is at least 2.
                        Dim MsgStr2 As String = LSet(NoNationalityStr, Len(NoNationalityStr) - 2) & vbNewLine + vbNewLine
                        Dim MsgStr3 As String = "Please step through all the " & Comp.DisplayTypePlural(False) & " to ensure they all are assigned a National Flag." & vbNewLine + vbNewLine
                        Dim MsgStr4 As String = "Use the button 'Attach National Flag Manually' to correct or add a National Flag."
                        MessageBox.Show(MsgStr1 & MsgStr2 & MsgStr3 & MsgStr4, Hding, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                    ' Check if the name of a unit without a flag corresponds to a National Flag
                    ' Then ask the user if he wants to update the Nationality attriute as well.
                    Dim FlagBasedOnName As New List(Of String) ' Will contain all Names that could be flags but are not attributed a flag based on Nationality.
                    For Each TpiId As String In NoNationality
                        ' A unit qualifies when its own name matches a flag key, for example a
                        ' team named "New Zealand".
                        TmpNationalFlagFileName = Flag.FileName(Comp.UnitName(TpiId))
                        If (String.IsNullOrEmpty(TmpNationalFlagFileName) = False) Then
                            FlagBasedOnName.Add(TpiId)
                        End If
                    Next

                    If FlagBasedOnName.Count > 0 Then
                        Dim Yes As System.Windows.Forms.DialogResult
                        NoNationalityStr = Nothing
                        For Each TpiId As String In FlagBasedOnName
                            NoNationalityStr &= Comp.UnitName(TpiId) & ", "
                        Next
                        Dim Hding As String = "Some " & Comp.DisplayTypePlural(False) & " have National Names"
                        Dim MsgStr1 As String = "The following " & Comp.DisplayTypePlural(False) & " that were not allocated a National Flag based on Nationality, do have a name that corresponds to a National Flag." & vbNewLine + vbNewLine
                        ' The same trailing-separator trim as above; Count > 0 guarantees the
                        ' string is long enough.
                        Dim MsgStr2 As String = LSet(NoNationalityStr, Len(NoNationalityStr) - 2) & vbNewLine + vbNewLine
                        Dim MsgStr3 As String = "Do you want to allocate National Flags for these " & Comp.DisplayTypePlural(False) & " based on the " & Comp.DisplayTypeSingel(False) & " names and update the Nationality accordingly?"
                        Yes = MessageBox.Show(MsgStr1 & MsgStr2 & MsgStr3, Hding, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If (Yes = Windows.Forms.DialogResult.Yes) Then
                            For Each TpiId As String In FlagBasedOnName
                                ' Rider 1's nationality is overwritten with the entry name.
                                ' For pairs, rider 2 is overwritten only when it has no flag.
                                Comp.Nationality(TpiId, 1) = Comp.UnitName(TpiId)
                                If (Comp.Type = "Pair") AndAlso String.IsNullOrEmpty(Flag.FileName(Comp.Nationality(TpiId, 2))) Then
                                    Comp.Nationality(TpiId, 2) = Comp.UnitName(TpiId)
                                End If
                            Next
                        End If
                        ' Redisplays the current unit so any rewritten nationality shows.
                        PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))
                    End If

                End If
            ElseIf newValue = False Then
                ' The flag lookup and the stored nationalities are left as they are; only the
                ' setting and the button change.
                Comp.UseNationalFlags = False
                btn_AttachFlagManually.Visible = False
            End If

            ReDisplayPanels() ' button has moved
            ' Runs for both on and off, after the panel layout has been redone.
            PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))

        End If  '(Form_ReponseFromUser <> DialogResult.Cancel)

        '###########. RELEASE ALL OPEN FORMS
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            If (Other1_IsUpdated = True) Or (Other2_IsUpdated = True) Or (Draw_IsUpdated = True) Or (OSS_IsUpdated = True) Then
                ReleaseOpenForms1(Me.Name, ObjectType, Other1_IsUpdated, Other2_IsUpdated, Draw_IsUpdated, OSS_IsUpdated, Other3_IsUpdated, Other4_IsUpdated)
                ReleaseOpenForms2(Me.Name, ObjectType, Other1_MustBeUpdated, Other2_MustBeUpdated, Draw_MustBeUpdated, OSS_MustBeUpdated, Other3_MustBeUpdated, Other4_MustBeUpdated)
            End If
        End If

        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            'NOTHING
        End If

        '###################################################################################
        '###########.   MESSAGE TO THE USER
        '###################################################################################
        If Form_ReponseFromUser <> Windows.Forms.DialogResult.Cancel Then
            ' The flag setting is verified and written to the competition file only when not
            ' cancelled.
            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("UseFlag")
            DumpControlCoordinates()
        End If

        ' Runs even after Cancel; when no unit exists the heading label takes focus instead.
        VerifyUnitNamesIntegrity()
        If Comp.TotNumTPIs() > 0 Then
            btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
        Else
            lbl_Heading.Focus()
        End If

    End Sub

    Private Sub chbox_UseNationality_MouseClick(sender As System.Object, e As System.EventArgs) Handles chbox_UseNationality.MouseClick

    End Sub
    Private Sub chbox_UseNationality_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles chbox_UseNationality.KeyDown

    End Sub


#End Region
End Class
