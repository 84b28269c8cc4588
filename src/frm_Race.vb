Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form

    Friend WithEvents rbtn_ReverseOrder As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Swap As System.Windows.Forms.RadioButton
    Friend WithEvents ttip_CtrlButton As System.Windows.Forms.ToolTip

    Private Sub frm_Race_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i, j As Integer

        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, 0, 0)
        lbl_CompName.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine1, FontStyle.Bold Or FontStyle.Italic)
        lbl_CompPlaceDate.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine2, FontStyle.Bold Or FontStyle.Italic)
        Me.KeyPreview = True
        If sp_FormIsLoading(2) = False Then
            MsgBox("Internal ERROR, sp_FormIsLoading = False while loading!")
        End If
        Me.Text = ""
        ReConfigureFormPanels2(True, "Low")
        ApplyLanguage()
        ConfigCtrlArea()

        'Race box layout
        FirstRaceBoxIndentX = 20
        FirstRaceBoxIndentY = 100
        RaceBoxLength = 100
        RaceBoxInterval = 20
        RaceboxChboxInterval = 10
        AfinalChboxLength = 40
        TotSessions = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
        ReDim lbl_RaceColumnHeading(TotSessions)
        ReDim cbox_NumRacesIndividualy(TotSessions)
        ReDim chbox_SwapRacesInEvenHeats(TotSessions)
        ReDim lbl_TieBreakRaceSub(3)
        ReDim cbox_Race_ExecuteCode2(6, sp_MaxNumRaces)
        ReDim chbox_AfinalOnly_ExecuteCode2(6, sp_MaxNumRaces)
        ReDim cbox_RaceTB_ExecuteCode2(3)
        ReDim rbtn_NumTBRaces_ExecuteCode2(4)
        ReDim chbox_SwapRacesInEvenHeats_ExecuteCode2(TotSessions)
        ReDim cbox_NumRacesIndividualy_ExecuteCode2(TotSessions)

        CreateRaceBoxes()
        Define_gbox_NumRacesIndividualy()
        ApplyLanguage2()

        'Number of races
        For i = sp_MinNumRaces To sp_MaxNumRaces
            cbox_NumRaceSes.Items.Add(i.ToString)
            cbox_NumRaceSemiFin.Items.Add(i.ToString)
            cbox_NumRaceFin.Items.Add(i.ToString)
        Next
        If Not Comp.FormIsSaved(2) Then         'A new competition starts from the Start-up Parameters
            Comp.RaceType = GP_RaceType
            For i = 1 To TotSessions
                Comp.NumRaces(i) = If(Comp.isFinal(i), GP_NumRacesFin, GP_NumRacesSes)
            Next
        End If
        SpecifyRacesIndividualy = Comp.SpecifyRacesIndividualy
        chbox_SpecifyIndividualy.Checked = Comp.SpecifyRacesIndividualy
        If Comp.SpecifyRacesIndividualy Then
            For i = 1 To TotSessions
                cbox_NumRacesIndividualy(i).Visible = True
                cbox_NumRacesIndividualy(i).Text = CStr(Comp.NumRaces(i))
            Next
            cbox_NumRaceSes.Enabled = False
            cbox_NumRaceSemiFin.Enabled = False
            cbox_NumRaceFin.Enabled = False
        Else
            cbox_NumRaceSes.Text = CStr(Comp.NumRaces(1))
            cbox_NumRaceSemiFin.Text = CStr(Comp.NumRaces(Comp.FirstSemiFinal))
            cbox_NumRaceFin.Text = CStr(Comp.NumRaces(Comp.FirstFinal))
        End If

        Select Case Comp.RaceType
            Case "Int"
                rbtn_RaceType_Int.Checked = True
            Case "Dom"
                rbtn_RaceType_Dom.Checked = True
            Case "Pony"
                rbtn_RaceType_Pony.Checked = True
            Case "Cust"
                rbtn_RaceType_Cust.Checked = True
        End Select
        Select Case Comp.NumTBRaces
            Case 0
                rbtn_NumTBRaces0.Checked = True
            Case 1
                rbtn_NumTBRaces1.Checked = True
            Case 2
                rbtn_NumTBRaces2.Checked = True
            Case 3
                rbtn_NumTBRaces3.Checked = True
        End Select

        'Swap / Reverse races in even heats: shown through the same routines the check box uses
        chbox_UseSwapRacesInEvenHeats.Checked = Comp.UseSwapRacesInEvenHeats > 0
        rbtn_Swap.Enabled = chbox_UseSwapRacesInEvenHeats.Checked
        rbtn_ReverseOrder.Enabled = chbox_UseSwapRacesInEvenHeats.Checked
        chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = True
        If Comp.UseSwapRacesInEvenHeats = 1 Then
            rbtn_Swap.Checked = True
            rbtn_Swap_ExecuteCode2 = True
            ProcessUserInputSwap()
        ElseIf Comp.UseSwapRacesInEvenHeats = 2 Then
            rbtn_ReverseOrder.Checked = True
            rbtn_ReverseOrder_ExecuteCode2 = True
            ProcessUserInputReverse()
        End If
        chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = False

        'Races
        ReLoadRaceBoxItems(Comp.RaceType)
        For j = 1 To TotSessions
            For i = 1 To Comp.NumRaces(j)
                cbox_Race(j, i).Text = Comp.RaceName(j, i)
                If Comp.isFinal(j) Then chbox_AfinalOnly(j, i).Checked = Comp.AfinalOnly(j, i)
            Next
        Next
        For i = 1 To Comp.NumTBRaces
            cbox_TieBreakRace(i).Text = Comp.TB_Race(i)
        Next
        Read_All_Stored_RaceList_Names()
        Sett_RaceBokser_Visible()
        VerifyData()

        If Not Comp.FormIsSaved(2) Then
            SaveDefaultMandentoryValues()
        End If
        DumpControlCoordinates()
    End Sub

    Private Sub frm_Race_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.ControlBox = False
        ' Going through Minimized makes the Maximized assignment a real state change, even when
        ' the form is already maximized.
        Me.WindowState = FormWindowState.Minimized
        Me.WindowState = FormWindowState.Maximized
        ' Index 2 is this form's number, the same value Activated stores in sp_ActiveFormNum.
        sp_FormIsLoading(2) = False
        SendMessage(MyMdiClient.Handle, 11, -1, 0)
        MyMdiClient.Refresh()
        If tpComfirmWhenFormsOpen Then
            MsgBox("Race Form has Opened", MsgBoxStyle.Information, "Race Form has Opened")
        End If
    End Sub

    Private Sub frm_Race_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        sp_ActiveFormNum = 2                'Setting the module level variable that hold the ID of the last active form.
        F0.UpdateMainMenuItems9()           'Updating all MainMenuItems (Depending on the information on "Me")
        If tpAutoTest Then
            spDumpWhenBroughtToFront = False
        End If
        spSuppressRebuildOfPanels = False
    End Sub

#Region "Translation Apply-Language------------------------------------------------------------------------------------------------"
    Private Sub ApplyLanguage()
        'frm_Race(Page02)_____________________________________________________________________________________________
        btn_Save.Text = txtComT001
        btn_Close.Text = txtComT002
        btn_Ctrl.Text = txtComT003
        lbl_Heading.Text = txtF02T100

        'Group-Box: RaceListStore    
        gbox_RaceListStore.Text = txtF02T110
        lbl_ChooseRaceList.Text = txtF02T111
        If Not (tpAutoTest) Then btn_SaveRaceList.Text = txtComT001       'Save Race List and Schedule
        If tpAutoTest Then btn_SaveRaceList.Text = "SaveStore"           'testing
        btn_RenameRaceList.Text = txtComT014
        btn_DeleteRaceList.Text = txtComT015
        'Group-Box: Num Races   
        gbox_NumRaces.Text = txtF02T120
        lbl_NumRaceSes.Text = txtF02T121
        lbl_NumRaceSemiFin.Text = txtF02T122
        If Not (tpAutoTest) Then lbl_NumRaceFin.Text = txtF02T123      'Number of Official Finals 
        If tpAutoTest Then lbl_NumRaceFin.Text = "Finalx:"             'testing
        chbox_SpecifyIndividualy.Text = txtF02T124
        'Group-Box: Race Type         
        gbox_RaceType.Text = txtF02T130
        rbtn_RaceType_Int.Text = txtF02T131
        rbtn_RaceType_Dom.Text = txtF02T132
        rbtn_RaceType_Pony.Text = txtF02T133
        rbtn_RaceType_Cust.Text = txtF02T134
        'Group-Box-> Schedule:        
        btn_PrintRaces.Text = txtF02T140
        btn_PrintEquipment.Text = txtF02T141
        btn_UploadRaceList.Text = txtF02T142
        btn_DeleteAll.Text = txtF02T143
        'Group-Box: Num of Time Based Races 
        gbox_NumTBRaces.Text = txtF02T150
        rbtn_NumTBRaces0.Text = txtF02T151
        rbtn_NumTBRaces1.Text = txtComT101
        rbtn_NumTBRaces2.Text = txtComT102
        rbtn_NumTBRaces3.Text = txtComT103
        'Group-Box: Race Swaping      
        gbox_RaceSwaping.Text = txtF02T160
        chbox_UseSwapRacesInEvenHeats.Text = txtF02T161
        rbtn_Swap.Text = txtF02T162
        rbtn_ReverseOrder.Text = txtF02T163
        'ToolTip"s
        ttip_ToolTip.IsBalloon = True
        ' AutoPopDelay is in milliseconds, so 30 seconds here and 20 seconds for the Ctrl button.
        ttip_ToolTip.AutoPopDelay = 30000
        ttip_ToolTip.SetToolTip(rbtn_NumTBRaces0, txtF02T700)
        ttip_ToolTip.SetToolTip(rbtn_NumTBRaces1, txtF02T701)
        ttip_ToolTip.SetToolTip(rbtn_NumTBRaces2, txtF02T702)
        ttip_ToolTip.SetToolTip(rbtn_NumTBRaces3, txtF02T703)
        'The ToolTip for the Ctrl-Button
        ttip_CtrlButton.IsBalloon = True
        ttip_CtrlButton.AutoPopDelay = 20000
        ttip_CtrlButton.ToolTipTitle = "This page is Dynamic"
    End Sub


    Private Sub ApplyLanguage2()
        'frm_Race(Page02): ToolTips_________________________________________________________________
        Dim SesNo, RaceNo As Integer
        ' Only the final slots get this tooltip, i.e. those after all sessions and semi-finals.
        ' With no finals nothing is set. The chbox_AfinalOnly controls must already exist for
        ' these slots.
        For SesNo = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals Step 1
            For RaceNo = 1 To Comp.NumRaces(SesNo) Step 1
                ttip_ToolTip.SetToolTip(chbox_AfinalOnly(SesNo, RaceNo), txtF02T704)
            Next
        Next
    End Sub
#End Region

#Region "Configure of Control Area--------------------------------------------------------------------------------------------------------------------------"
    ''' <summary>
    ''' Every width comes from the measured texts, so this must run after ApplyLanguage has set
    ''' them. Each group box gets the larger of its heading width plus 15 and its widest row.
    ''' </summary>
    Private Sub ConfigCtrlArea()
        Dim TextDistanceLeft As Integer = 10        'X-Distance from the left boarder of a box and the text.
        Dim TextColumsDistance As Integer = 10      'X-Distance between the two text columns
        Dim ItemColumsDistance As Integer = 15      'Added to the text width of the Group-Box heading
        Dim CheckBoxDistanceLeft As Integer = 20    'X-Distance from the left boarder of a box and checkbox text.    
        Dim cBoxWidth As Integer = 40               'with for the NumRaces dDown Lists
        Const ControlDistance As Integer = 20       'Distance between the controls in the Control Area (all of them)

        Dim GrpBoxWidth As Integer                          'Stores the individual width of the Group-Boxes
        Dim MaxTextWidth As Integer = 0                     'Stores the max width of a text (label or checkbox)
        Dim newLeftDistance As Integer                      'Distance between two adjacent buttons
        Dim LeftGrpBox As Integer                           'Stores the left co-ordinates of a Group-Box.

        ''Group-Box: Num Races___________________________________________________________________________        
        'Evaluate the maximum with of the text elements measured.
        MaxTextWidth = ControlTextWidth(lbl_NumRaceSes)
        If MaxTextWidth < ControlTextWidth(lbl_NumRaceSemiFin) Then MaxTextWidth = ControlTextWidth(lbl_NumRaceSemiFin)
        If MaxTextWidth < ControlTextWidth(lbl_NumRaceFin) Then MaxTextWidth = ControlTextWidth(lbl_NumRaceFin)
        'Evaluate the new width of the Group-Box
        GrpBoxWidth = ItemColumsDistance + ControlTextWidth(gbox_NumRaces)
        'Set the width of the check box to the maximum width
        If GrpBoxWidth < (TextDistanceLeft + MaxTextWidth + TextColumsDistance + cBoxWidth + TextDistanceLeft) Then
            ' Example: a widest label of 80 gives a box of 10 + 80 + 10 + 40 + 10 = 150.
            GrpBoxWidth = (TextDistanceLeft + MaxTextWidth + TextColumsDistance + cBoxWidth + TextDistanceLeft)
        End If
        'it could be that the check box text occupies more place than the buttons.
        If GrpBoxWidth < TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(chbox_SpecifyIndividualy) Then
            ' Check-box and radio rows need 10 + 20 + text width. The 20 leaves room for the box
            ' or circle in front of the text.
            GrpBoxWidth = TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(chbox_SpecifyIndividualy)
        End If
        'Set the width of the Group-Box.
        gbox_NumRaces.Width = GrpBoxWidth
        'Set the with of the other controls in the Group-Box
        cbox_NumRaceSes.Width = cBoxWidth
        cbox_NumRaceSemiFin.Width = cBoxWidth
        cbox_NumRaceFin.Width = cBoxWidth

        ''Group-Box: Race Type___________________________________________________________________________        
        'Evaluate the new width of the Group-Box
        GrpBoxWidth = ItemColumsDistance + ControlTextWidth(gbox_RaceType)
        'it could be that the check box text occupies more place than the buttons.
        If GrpBoxWidth < TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_RaceType_Int) Then
            GrpBoxWidth = TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_RaceType_Int)
        End If
        If GrpBoxWidth < TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_RaceType_Dom) Then
            GrpBoxWidth = TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_RaceType_Dom)
        End If
        If GrpBoxWidth < TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_RaceType_Pony) Then
            GrpBoxWidth = TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_RaceType_Pony)
        End If
        If GrpBoxWidth < TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_RaceType_Cust) Then
            GrpBoxWidth = TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_RaceType_Cust)
        End If
        'Set the width of the Group-Box.
        gbox_RaceType.Width = GrpBoxWidth

        ''Group-Box: Num of Time Based Races_______________________________________________________________        
        'Evaluate the new width of the Group-Box
        GrpBoxWidth = ItemColumsDistance + ControlTextWidth(gbox_NumTBRaces)
        'it could be that the check box text occupies more place than the buttons.
        If GrpBoxWidth < TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_NumTBRaces0) Then
            GrpBoxWidth = TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_NumTBRaces0)
        End If
        If GrpBoxWidth < TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_NumTBRaces1) Then
            GrpBoxWidth = TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_NumTBRaces1)
        End If
        If GrpBoxWidth < TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_NumTBRaces2) Then
            GrpBoxWidth = TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_NumTBRaces2)
        End If
        If GrpBoxWidth < TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_NumTBRaces3) Then
            GrpBoxWidth = TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_NumTBRaces3)
        End If
        'Set the width of the Group-Box.
        gbox_NumTBRaces.Width = GrpBoxWidth

        ''Group-Box: Race Swaping  
        'Evaluate the new width of the Group-Box
        GrpBoxWidth = ItemColumsDistance + ControlTextWidth(gbox_RaceSwaping)
        'it could be that the check box text occupies more place than the buttons.
        If GrpBoxWidth < TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(chbox_UseSwapRacesInEvenHeats) Then
            GrpBoxWidth = TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(chbox_UseSwapRacesInEvenHeats)
        End If
        If GrpBoxWidth < TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_Swap) Then
            GrpBoxWidth = TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_Swap)
        End If
        If GrpBoxWidth < TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_ReverseOrder) Then
            GrpBoxWidth = TextDistanceLeft + CheckBoxDistanceLeft + ControlTextWidth(rbtn_ReverseOrder)
        End If

        'Set the width of the Group-Box.
        gbox_RaceSwaping.Width = GrpBoxWidth

        'Setting the new positions of the Group-Boxes
        LeftGrpBox = gbox_NumRaces.Location.X
        gbox_NumRaces.Location = New Point(LeftGrpBox, gbox_NumRaces.Location.Y)

        ' The boxes are chained left to right with 20 between them, so a width change moves every
        ' box to its right.
        LeftGrpBox = gbox_NumRaces.Location.X + gbox_NumRaces.Width + ControlDistance
        gbox_RaceType.Location = New Point(LeftGrpBox, gbox_RaceType.Location.Y)

        LeftGrpBox = gbox_RaceType.Location.X + gbox_RaceType.Width + ControlDistance
        gbox_NumTBRaces.Location = New Point(LeftGrpBox, gbox_NumTBRaces.Location.Y)

        LeftGrpBox = gbox_NumTBRaces.Location.X + gbox_NumTBRaces.Width + ControlDistance
        gbox_RaceSwaping.Location = New Point(LeftGrpBox, gbox_RaceSwaping.Location.Y)

        'Configuration of the text elements of "Group-Box: Num Races"_________________________________________        
        lbl_NumRaceSes.Location = New Point(TextDistanceLeft, 35)
        lbl_NumRaceSemiFin.Location = New Point(TextDistanceLeft, 70)
        lbl_NumRaceFin.Location = New Point(TextDistanceLeft, 105)
        ' The combo column starts right after the widest label. Combos sit 5 pixels higher than
        ' their labels (30 against 35).
        cbox_NumRaceSes.Location = New Point(TextDistanceLeft + MaxTextWidth + TextColumsDistance, 30)
        cbox_NumRaceSemiFin.Location = New Point(TextDistanceLeft + MaxTextWidth + TextColumsDistance, 65)
        cbox_NumRaceFin.Location = New Point(TextDistanceLeft + MaxTextWidth + TextColumsDistance, 100)
        chbox_SpecifyIndividualy.Location = New Point(TextDistanceLeft, 140)

        'Configuration of the text elements of "Group-Box: Race Type"_________________________________________               
        rbtn_RaceType_Int.Location = New Point(TextDistanceLeft, 30)
        rbtn_RaceType_Dom.Location = New Point(TextDistanceLeft, 55)
        rbtn_RaceType_Pony.Location = New Point(TextDistanceLeft, 80)
        rbtn_RaceType_Cust.Location = New Point(TextDistanceLeft, 105)

        'Configuration of the text elements of "Group-Box: Num of Time Based Races"_________________________________________               
        rbtn_NumTBRaces0.Location = New Point(TextDistanceLeft, 30)
        rbtn_NumTBRaces1.Location = New Point(TextDistanceLeft, 55)
        rbtn_NumTBRaces2.Location = New Point(TextDistanceLeft, 80)
        rbtn_NumTBRaces3.Location = New Point(TextDistanceLeft, 105)

        'Configuration of the text elements of "Group-Box: Race Swap"_________________________________________ 
        chbox_UseSwapRacesInEvenHeats.Location = New Point(TextDistanceLeft, 30)
        rbtn_Swap.Location = New Point(TextDistanceLeft, 70)
        rbtn_ReverseOrder.Location = New Point(TextDistanceLeft, 95)

        'Configuration of the Buttons in the Schedule Area_________________________________________

        newLeftDistance = 20                    'Distance between two adjacent buttons
        ' MaxTextWidth is reused here as the minimum button text width. The label and combo
        ' positions above have already used its old value.
        MaxTextWidth = 60                       'Minimum width for the buttons

        ' Each button is its text width plus 20, and at least 80 wide.
        If ControlTextWidth(btn_PrintRaces) < MaxTextWidth Then
            btn_PrintRaces.Width = MaxTextWidth + 20
        Else
            btn_PrintRaces.Width = ControlTextWidth(btn_PrintRaces) + 20
        End If
        If ControlTextWidth(btn_PrintEquipment) < MaxTextWidth Then
            btn_PrintEquipment.Width = MaxTextWidth + 20
        Else
            btn_PrintEquipment.Width = ControlTextWidth(btn_PrintEquipment) + 20
        End If
        If ControlTextWidth(btn_DeleteAll) < MaxTextWidth Then
            btn_DeleteAll.Width = MaxTextWidth + 20
        Else
            btn_DeleteAll.Width = ControlTextWidth(btn_DeleteAll) + 20
        End If
        If ControlTextWidth(btn_UploadRaceList) < MaxTextWidth Then
            btn_UploadRaceList.Width = MaxTextWidth + 20
        Else
            btn_UploadRaceList.Width = ControlTextWidth(btn_UploadRaceList) + 20
        End If

        ' The button row starts level with the Race Type box, not with the first box.
        btn_PrintRaces.Location = New Point(gbox_RaceType.Location.X, btn_PrintRaces.Location.Y)
        btn_PrintEquipment.Location = New Point(btn_PrintRaces.Location.X + btn_PrintRaces.Width + newLeftDistance, btn_PrintEquipment.Location.Y)
        btn_DeleteAll.Location = New Point(btn_PrintEquipment.Location.X + btn_PrintEquipment.Width + newLeftDistance, btn_DeleteAll.Location.Y)
        btn_UploadRaceList.Location = New Point(btn_DeleteAll.Location.X + btn_DeleteAll.Width + newLeftDistance, btn_UploadRaceList.Location.Y)

    End Sub
#End Region

#Region "Save & Read Races to .dat file----------------------------------------------------------------------------------------------------------------------"
    Private Sub btn_SaveRaceList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SaveRaceList.Click
        ' InputBox returns an empty string on Cancel, so an empty name saves nothing.
        Dim RaceListName As String = InputBox("Enter the name of this new Race List and press OK...", "Save Race List", "")
        If RaceListName = "" Then Exit Sub
        SaveRacesToFile(RaceListName & ".dat")
        ' The list is read again so the new file appears in the combo box at once.
        Read_All_Stored_RaceList_Names()            ' # 27.4.2012
    End Sub
    Private Sub btn_RenameRaceList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RenameRaceList.Click
        'Rename of a Race list is currently not supported
        MsgBox("Race lists can not be renamed in this version.")
    End Sub
    Private Sub btn_DeleteRaceList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeleteRaceList.Click
        ' On failure the list and the combo text are left as they were.
        If DeleteOneFile(RaceListStoreCurFilename) Then
            Read_All_Stored_RaceList_Names()            ' # 27.4.2012
            MsgBox("Race List (" & RaceListStoreCurFilename & ") has been deleted.")
            cbox_ChooseRaceList.Text = ""
        Else
            MsgBox("Not possible to delet the Race List file.")
        End If
    End Sub

    Private Sub Read_All_Stored_RaceList_Names()            ' # 27.4.2012

        ''This calls lists all the stored "races file display names to a list_______________________________
        ''It was used to automatically update select a Schedule and then Read the stored file. See comment below.
        '    The list is than used to determine the file name in ReadFileTo objcbox_FileCompCodes()
        '  3.12.2014   Added support for the use of Shortcut keys.
        '  8.2.2015    No error message display

        Dim AllFileNames() As String
        Dim DisplayFileName() As String
        Dim FileNamePrefix As String
        Dim FilteredGameFound, AnyFilesFound As Boolean
        Dim FileNo As Integer
        Dim NumFiles As Integer = 0            'No racelist have been detected yet.
        Dim NumFilteredFiles As Integer = 0

        AnyFilesFound = False
        FilteredGameFound = False           'Assume that no matching racelist file have been found.
        NumFiles = 0                        'Holds the number of .dat files detected in the racelist folder.
        NumFilteredFiles = 0                'Holds the number of .dat files matching the criteria detected in the racelist folder.
        ReDim AllFileNames(0)

        ' The combo box is emptied only while the store group box is enabled. Otherwise the names
        ' below are appended to what it already holds.
        If gbox_RaceListStore.Enabled = True Then                         ' 25.02.2013
            cbox_ChooseRaceList.Items.Clear()
            cbox_ChooseRaceList.Text = ""
        End If

        ' If the folder cannot be read, the error is swallowed and the list is built as if no file
        ' was found.
        Try         'try included to avoid the application break (without error message) if no file is found.
            AllFileNames = System.IO.Directory.GetFiles(spRaceListFolder) 'Read all the racefile names from the racelist folder.

            ' NumFiles holds the last index here, not a count. An empty folder gives -1, so the
            ' loop below does not run.
            NumFiles = AllFileNames.Length - 1

        Catch ex As Exception
            'Do not display an error message if no file is found in the racelist folder
            NumFiles = 0
        End Try
        ' The array is sized for every file in the folder. Matching files are packed from index 0,
        ' and the array is trimmed after the loop.
        ReDim RaceListStoreAllFilenames(NumFiles)               'Global variable, RaceListStoreAllFilenames is used for races file load

        'Compare the first namePart of the found files with the namePart of the current (==selected) Competition.
        'Only files matching this criteria are added to the racelist combo box.
        FileNamePrefix = GetRacelistFileNamePrefix(Comp.Type, Comp.RaceType, CStr(Comp.NumSessions), CStr(Comp.NumSemiFinals), CStr(Comp.NumFinals))

        'Copy All matching files to RaceListStoreAllFilenames()
        For FileNo = 0 To NumFiles Step 1
            ' A stored list matches only when the first 7 characters of its file name equal the
            ' prefix for the current competition. With single-digit counts the prefix is exactly 7
            ' characters: type letters T and P with counts 4, 1, 2 give "RLTP412". A count of 10
            ' or more makes the prefix longer than 7, and then no file can match.
            If Microsoft.VisualBasic.Left(FindFileName(AllFileNames(FileNo), True), 7) = FileNamePrefix Then
                RaceListStoreAllFilenames(NumFilteredFiles) = AllFileNames(FileNo)
                NumFilteredFiles = NumFilteredFiles + 1      'increase the number of racelists with 1. Increased by one for each matching file.
            End If
        Next

        NumFiles = NumFilteredFiles           'Holds the number of .dat files matching the criteria detected in the racelist folder.        
        ' When nothing matches, the upper bound becomes -1, which leaves an empty array rather
        ' than failing.
        ReDim Preserve RaceListStoreAllFilenames(NumFiles - 1)      'Reduced RaceListStoreAllFilenames() to the correct number of matching files
        ' All paths share one folder, so this orders them by file name: first by the 13-character
        ' part, then by the typed name.
        Array.Sort(RaceListStoreAllFilenames)

        If NumFiles > 0 Then                '#27.4.2012 Added support for display of racelist in racelist combobox. 
            ReDim DisplayFileName(NumFiles - 1)
            ' Combo items are added in the same order as RaceListStoreAllFilenames, so item N
            ' names file N of that array.
            For FileNo = 0 To NumFiles - 1 Step 1
                DisplayFileName(FileNo) = FindFileName(RaceListStoreAllFilenames(FileNo), True)     'Display racelist file names in the CbxFull "chose stored racelist" from only the file name with the extension.        '#27.4.2012
                ' The first 13 characters are the fixed-length part written by SaveRacesToFile, so
                ' only the rest of the name, from character 14 on, is shown.
                DisplayFileName(FileNo) = Mid(DisplayFileName(FileNo), 14) 'This removes the " RL ??? ****** " from the file name.
                cbox_ChooseRaceList.Items.Add(DisplayFileName(FileNo).ToString)
            Next

            'gives the comobox enough height to display 20 items.
            cbox_ChooseRaceList.MaxDropDownItems = 20        '#27.4.2012 ###
            'Relates to config area
            gbox_RaceListStore.Enabled = True

        Else
            '#27.4.2012 Added support for display of racelist in racelist combobox". 
            'Relates to config area
            gbox_RaceListStore.Enabled = True
            btn_SaveRaceList.Enabled = True
            'No files found, continue
        End If
    End Sub

    Public Sub ReadRacesFromFile(ByVal FileName As String)
        'This Sub reads a Raceslist dat file (full path) into the race boxes, the reverse of SaveRacesToFile.
        Dim i As Integer = 0
        Dim j, k As Integer
        Dim FileReadOK As Boolean
        Dim FileContents As New xRaceListStore

        xReadRaceListStore(FindFileName(FileName, False), FileContents, FileReadOK)
        If Not FileReadOK Then Exit Sub
        For k = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals Step 1
            For j = 1 To FileContents.NumRaces(k) Step 1
                i = i + 1
                cbox_Race(k, j).Text = FileContents.Races(i)
            Next j
        Next k

        'The TB-TieBreak Race follows the last race
        i = i + 1
        cbox_TieBreakRace(1).Text = FileContents.Races(i)
    End Sub
    Public Sub ReadRacesFromFile_OLD(ByVal FileName As String)
        'has been replaced with code in frm_Form to reade an ascci file

    End Sub
    Public Sub SaveRacesToFile(ByVal FileNameSuffix As String)
        'This Sub saves the Raceslist into a dat file. The extension ".dat" is not part of the file name.
        '           9.1.2011    The file "Race File.dat" was changed to ""PLGP * **** ** Racefile.dat
        '1.1.2012   The Racelist saver/loader has been added file name code "RL** Racelist.dat"

        Dim i As Integer = 0        '          i is used to count the numrer of Races
        Dim j As Integer            '           Defines the maximal number of sessions to count through
        Dim k As Integer
        Dim RaceFileName, RaceFileNameMiddleBit, RaceFileNameLastBit As String
        Dim FileCreationFail As Boolean                 ''          No implementet at the moment.
        Dim FileContents As New xRaceListStore     'See the defined variable th FileContents in Module M1551 SavefileDefinitions

        ' The counts are joined without separators, e.g. 4 sessions, 1 semi-final and 2 finals
        ' give "412".
        FileContents.SessionsFinals = CStr(Comp.NumSessions) & CStr(Comp.NumSemiFinals) & CStr(Comp.NumFinals)
        ''Now one line for each Race list
        For k = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals Step 1
            FileContents.NumRaces(k) = Comp.NumRaces(k)
        Next k

        'Save all races
        For k = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals Step 1
            ' Races are stored as one flat sequence numbered from 1: sessions first, then
            ' semi-finals, then finals. A reader needs the NumRaces values to split them again.
            For j = 1 To Comp.NumRaces(k) Step 1
                i = i + 1
                FileContents.Races(i) = cbox_Race(k, j).Text
            Next j
        Next k

        'Save the TB-TieBreak Race
        i = i + 1

        ' The tie-break race takes the slot right after the last race, e.g. slot 41 when 40 races
        ' are stored.
        FileContents.Races(i) = cbox_TieBreakRace(1).Text

        ' The 7-character prefix is followed by one character per session, semi-final and final,
        ' holding its race count.
        RaceFileNameMiddleBit = GetRacelistFileNamePrefix(Comp.Type, Comp.RaceType, CStr(Comp.NumSessions), CStr(Comp.NumSemiFinals), CStr(Comp.NumFinals))
        For k = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals Step 1
            RaceFileNameMiddleBit = RaceFileNameMiddleBit & ConvertToHex(Comp.NumRaces(k))
        Next k
        ' The name is padded with underscores and then cut to 13 characters, so this part always
        ' has the same length. Read_All_Stored_RaceList_Names relies on that when it strips 13
        ' characters. Example: "RLTP201" with counts 6, 6, 5 gives "RLTP201665___". With seven
        ' entries of 8 races, "RLTP412" plus "8888888" is cut to "RLTP412888888", which drops the
        ' last count.
        RaceFileNameLastBit = Microsoft.VisualBasic.Left(RaceFileNameMiddleBit & "______", 13)
        ' FileNameSuffix already carries ".dat" from the caller.
        RaceFileName = RaceFileNameLastBit & FileNameSuffix

        xWriteRaceListStore(RaceFileName, FileContents, FileCreationFail)
        'the racelist file has now been saved with the title  RacelistNameX.dat

    End Sub
    Public Sub SaveRacesToFile_OLD(ByVal FileNameSuffix As String)
        'has been replaced with code in frm_Form to save an ascci file

    End Sub
    Private Function GetRacelistFileNamePrefix(ByVal CompType As String, ByVal RaceType As String, ByVal NumSes As String, ByVal NumSemFin As String, ByVal NumFin As String) As String
        'This Function returns the file name for a Racelist file. 

        GetRacelistFileNamePrefix = "RL" & Microsoft.VisualBasic.Left(CompType, 1) & Microsoft.VisualBasic.Left(RaceType, 1) & NumSes & NumSemFin & NumFin
    End Function
    ''' <summary>
    ''' Maps 0 to 35 to one character, digits first and then A to Z, so each race count takes
    ''' exactly one character of the file name.
    ''' </summary>
    Private Function ConvertToHex(ByVal Number As Integer) As String
        'This function converts a single digit integer number (0 to 35) into one character.
        '
        'Exampel: Number 0 = Hex-"0", 10=A or Like this: Convert=0123456789 ABCDEFGHIJKLMNOPQRSTUVWXYZ

        Select Case Number
            Case 0, 1, 2, 3, 4, 5, 6, 7, 8, 9
                ' The Integer is turned into its digit string by implicit conversion.
                ConvertToHex = Number
            Case 10
                ConvertToHex = "A"
            Case 11
                ConvertToHex = "B"
            Case 12
                ConvertToHex = "C"
            Case 13
                ConvertToHex = "D"
            Case 14
                ConvertToHex = "E"
            Case 15
                ConvertToHex = "F"
            Case 16
                ConvertToHex = "G"
            Case 17
                ConvertToHex = "H"
            Case 18
                ConvertToHex = "I"
            Case 19
                ConvertToHex = "J"
            Case 20
                ConvertToHex = "K"
            Case 21
                ConvertToHex = "L"
            Case 22
                ConvertToHex = "M"
            Case 23
                ConvertToHex = "N"
            Case 24
                ConvertToHex = "O"
            Case 25
                ConvertToHex = "P"
            Case 26
                ConvertToHex = "Q"
            Case 27
                ConvertToHex = "R"
            Case 28
                ConvertToHex = "S"
            Case 29
                ConvertToHex = "T"
            Case 30
                ConvertToHex = "U"
            Case 31
                ConvertToHex = "V"
            Case 32
                ConvertToHex = "W"
            Case 33
                ConvertToHex = "X"
            Case 34
                ConvertToHex = "Y"
            Case 35
                ConvertToHex = "Z"
            Case Else
                ' Outside 0 to 35 a message is shown and the function returns Nothing, which adds
                ' no character to the file name.
                MsgBox("Error in ConvertToHex")
        End Select

        If (Number >= 0 And Number <= 9) Then
            ConvertToHex = Number
        End If
        If Number = 10 Then
            ConvertToHex = "A"
        End If
        If Number = 11 Then
            ConvertToHex = "B"
        End If
        If Number = 12 Then
            ConvertToHex = "C"
        End If
        If Number = 13 Then
            ConvertToHex = "D"
        End If
        If Number = 14 Then
            ConvertToHex = "E"
        End If
        If Number = 15 Then
            ConvertToHex = "F"
        End If

    End Function
#End Region

#Region "common Code called from frm_Race and others--------------------------------------------------------------------------------------------------------"
    ''' <summary>
    ''' Only the sessions, and the two finals when there are two, are compared. Semi-finals are not
    ''' checked against the sessions.
    ''' </summary>
    Private Function EvenRaces(ByVal NumRaces() As Integer) As Boolean
        ' Called from ConfigCtrlArea(),frm_Race.SaveRaces(), pValidateAllRaces()
        '           Returns TRUE if number of Heats in all sessions are the same
        '           and Returns FALSE if any of the sessions have differnt number of heats.

        Dim SesNo As Integer
        EvenRaces = True        'Asume all Sessions have an equal numer of heats
        ' Session 1 is the reference. With one session the loop does not run, and the result stays
        ' True for the sessions.
        For SesNo = 2 To Comp.NumSessions Step 1
            If NumRaces(1) <> NumRaces(SesNo) Then
                EvenRaces = False   'Oups, NumRaces(1) is different from NumRaces(SesNo)
            End If
        Next SesNo
        'Error or Wornings
        If Comp.NumFinals = 2 Then
            'Compares the number of heats in the two finals
            If NumRaces(Comp.NumSessions + Comp.NumSemiFinals + 1) <> NumRaces(Comp.NumSessions + Comp.NumSemiFinals + 2) Then EvenRaces = False
        End If
    End Function
    ''' <summary>
    ''' anyMissingRaces is only ever set to True here, so the caller must start it at False and
    ''' check it after the last call.
    ''' </summary>
    Private Sub AddMissingRaceToDropDownListPart1(ByRef raceBox As ComboBox, ByVal newRace As String,
                                                  ByRef anyMissingRaces As Boolean, ByRef missingRaces As String)
        'Called from ValidateRaceFromFile()
        'This Sub checks if newRace already exists in the drop down list. If not it is added to the list.
        'part 1 checks if item already exists in combobox

        Dim existingItem As Object
        Dim existFlag As Boolean = False

        'Go through the list of existing races in the cbox to see if newRace already exists.
        For Each existingItem In raceBox.Items
            ' Items are compared by their text. A race already in the list is never added twice
            ' and is put in missingRaces only the first time.
            If CStr(existingItem) = newRace Then
                existFlag = True
                Exit For
            End If
        Next
        'Addes to the list if package does not already exist.
        If Not (existFlag) Then
            raceBox.Items.Add(newRace)
            anyMissingRaces = True
            ' Each race goes on its own line. Part2 shows all the collected races in one message
            ' after every file is read.
            missingRaces = missingRaces & newRace & vbNewLine
        End If
    End Sub
    Private Sub AddMissingRaceToDropDownListPart2(ByVal missingRaces As String)
        'Called from ValidateRaceFromFile()
        'This Sub checks if newRace already exists in the drop down list. If not it is added to the list.
        'part 2 is called after all files read

        Dim strTitle As String = "Missing races"
        Dim strLine1 As String = "The following race(s) read from file is/are missing in your official race list." & vbNewLine & vbNewLine
        Dim strLine2 As String = "The missing races are:" & vbNewLine
        Dim strLine3 As String = missingRaces & vbNewLine
        Dim strLine4 As String = "Please consider to add these race(s) to your official race list," & vbNewLine
        strLine4 = strLine4 & "(Main Menu: File - Configure Races)."

        MessageBox.Show(strLine1 & strLine2 & strLine3 & strLine4, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub
    ''' <summary>
    ''' Writes Comp.NumRaces for every session, semi-final and final, then Comp.MaxNumRaces. CInt
    ''' fails on an empty or non-numeric combo text.
    ''' </summary>
    Private Sub ReSetNumRaces()
        'This subroutein sets the Num_Races and MaxNumRaces
        '   a) looks at the if i) or II) 
        '   and sets Num_Races  ii)    ii)
        Dim i As Integer

        If chbox_SpecifyIndividualy.Checked = False Then
            'i)The Radiobuttons is used to define num-races
            For i = 1 To Comp.NumSessions Step 1
                Comp.NumRaces(i) = CInt(cbox_NumRaceSes.Text)   'Holds the number of RaceFromFiles within an heat.
            Next i
            ' Only a single semi-final is handled, and its slot directly follows the sessions.
            If Comp.NumSemiFinals = 1 Then
                Comp.NumRaces(Comp.NumSessions + 1) = CInt(cbox_NumRaceSemiFin.Text)
            End If
            If Comp.NumFinals > 0 Then
                ' Final slots start after the sessions and the semi-final, e.g. 4 sessions, 1
                ' semi-final and 2 finals use slots 6 and 7.
                For i = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals Step 1
                    Comp.NumRaces(i) = CInt(cbox_NumRaceFin.Text)
                Next
            End If
        Else
            'ii) The Combo-Boxes are used to define num-races
            For i = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals Step 1
                ' The individual combo boxes use the same 1-based slot numbering as Comp.NumRaces.
                Comp.NumRaces(i) = CInt(cbox_NumRacesIndividualy(i).Text)
            Next i
        End If
        'Now update the MaxNumRaces
        Comp.MaxNumRaces = Comp.NumRaces(1)
        For i = 2 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals Step 1
            If Comp.MaxNumRaces < Comp.NumRaces(i) Then Comp.MaxNumRaces = Comp.NumRaces(i)
        Next i    'Now update the MaxNumRaces
    End Sub
#End Region

End Class
