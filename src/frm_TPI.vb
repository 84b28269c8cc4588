Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_PrintPDFLong As System.Windows.Forms.Button
    Friend WithEvents btn_ReadRegForms As System.Windows.Forms.Button
    Friend WithEvents lbl_NumPartisipants As System.Windows.Forms.Label
    Friend WithEvents btn_PrintShort As System.Windows.Forms.Button
    Friend WithEvents btn_Sort As System.Windows.Forms.Button
    Friend WithEvents pnl_FormHeader As System.Windows.Forms.Panel
    Friend WithEvents pnl_SaveCloseCtrl As System.Windows.Forms.Panel
    Friend WithEvents btn_Ctrl As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents lbl_CompPlaceDate As System.Windows.Forms.Label
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btn_ReadUKForm As System.Windows.Forms.Button
    Friend WithEvents ofd_ReadUKSheet As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ttip_CtrlButton As System.Windows.Forms.ToolTip
    Friend WithEvents chbox_UseNationality As System.Windows.Forms.CheckBox
    Friend WithEvents btn_AttachFlagsAutomatically As System.Windows.Forms.Button
    Friend WithEvents btn_ReconfigureInputPanels As System.Windows.Forms.Button
    Friend WithEvents btn_PrintStartList As System.Windows.Forms.Button
    Friend WithEvents btn_PrintMasterList As System.Windows.Forms.Button
    Friend WithEvents chbox_UseStartNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents btn_ReconfigureStartNumbers As System.Windows.Forms.Button
    Private btn_AHK1 As Button, btn_AHK2 As Button 'Used by Automatic Testing only
    Private FirstTimeLoad As Boolean

#Region "The Form Itself"
    Private Sub frm_TPI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Redraw of the MDI client stays suspended until the Shown handler re-enables it, so the
        ' panels below are built without repainting on each change.
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, 0, 0)
        lbl_CompName.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine1, FontStyle.Bold Or FontStyle.Italic)
        lbl_CompPlaceDate.Font = New Font(spScreenFontName, spFormHeaderFontSizeLine2, FontStyle.Bold Or FontStyle.Italic)
        '     Create the Input Panels

        ReConfigureFormPanels2(True, "Low")

        '     The following line of code is used in the overload of the ctrl_Keydown
        '     ... function and forces all pressed keys to be seen at the form level before
        '     ...  the keydown action is applied to the individual control. 
        Me.KeyPreview = True
        ' need to know if form_load is being run for first time
        If Comp.FormIsSaved(3) = True Then
            ' A form saved before is treated as a reload, which keeps stored options and clears
            ' stored actions.
            FirstTimeLoad = False
        Else
            FirstTimeLoad = True
        End If

        ApplyLanguage()
        ' set the language for this form at form load time
        If sp_FormIsLoading(3) = False Then
            MsgBox("Internal ERROR, sp_FormIsLoading = False while loading!")
        End If
        ' Format the form name bar at run time
        Me.Text = ""
        ' modify label heading for individual / pairs / teams competitions
        Select Case Comp.Type
            Case "Ind"
                lbl_Heading.Text = txtComT031
                btn_AddNewUnit.Text = txtF03T301
                btn_DeleteDisplayedTPI.Text = txtF03T311
                btn_Sort.Text = txtF03T321
                btn_ReadUKForm.Text = txtF03T341
            Case "Pair"
                lbl_Heading.Text = txtComT032
                btn_AddNewUnit.Text = txtF03T302
                btn_DeleteDisplayedTPI.Text = txtF03T312
                btn_Sort.Text = txtF03T322
                btn_ReadUKForm.Text = txtF03T342
            Case "Team"
                lbl_Heading.Text = txtComT033
                btn_AddNewUnit.Text = txtF03T303
                btn_DeleteDisplayedTPI.Text = txtF03T313
                btn_Sort.Text = txtF03T323
                btn_ReadUKForm.Text = txtF03T343
        End Select
        '     Delete all competition data of this form if it was not saved
        If Not Comp.FormIsSaved(3) Then
            ' Unsaved form-3 data is discarded before the panels and control arrays are built, so
            ' nothing stale is displayed.
            Comp.ClearComp460_Form3()
        End If
        'Clear the stored actions
        If FirstTimeLoad = False Then
            ' Only row 1 of sp_xAction is cleared, starting at index 1 of the second dimension.
            For nn = 1 To sp_xAction.GetUpperBound(1)
                sp_xAction(1, nn).Action = ""
                sp_xAction(1, nn).Parameter1 = ""
                sp_xAction(1, nn).Parameter2 = ""
            Next
        End If
        'Create the Button Panel Which holds the 1 - N buttons and the pgUp and pgDn buttons
        CreateTpiButtonPanel()
        ' Size, locate and set font properties 
        RePos_FormDataButtonsPanel()
        RePos_FormDataInfoPanel()
        If FirstTimeLoad = True Then
            ' These defaults are applied only on first load; a reload keeps the options already
            ' stored in Comp.
            Comp.Layout3 = LayoutForm3.Default
            ' The trainer panel is on by default only for team competitions.
            If Comp.Type = "Team" Then
                Comp.UseF3TrainerPanel = True
            Else
                Comp.UseF3TrainerPanel = False
            End If
            Comp.UseF3ParentPanel = True
            Comp.UseGroom = False
            Comp.UseArenaParty = False
            Comp.UseAssRef = False
            Comp.UseAddInfo = True
            Comp.UseNationalFlags = False
        End If
        If FirstTimeLoad = False Then
            chbox_UseStartNumbers.Checked = Comp.UseRiderStartNumbers
            btn_ReconfigureStartNumbers.Visible = True
        End If

        '     Fill the Controls Array
        Select Case Comp.Type
            ' A type other than Ind, Pair or Team creates no controls here and leaves the heading
            ' and button texts from the designer.
            Case "Ind"
                CreateControlsInd()
            Case "Pair"
                CreateControlsPairTeam()
            Case "Team"
                CreateControlsPairTeam()
        End Select
        ReDisplayPanels()
        ' With zero units the info panel is hidden, and Shown puts the focus on the heading
        ' instead of the first unit button.
        If Comp.TotNumTPIs = 0 Then
            ''No TPIs to display, hide panels
            pnl_FormDataInfo.Visible = False
        End If
        chbox_UseNationality.Checked = Comp.UseNationalFlags

        ' ConfigCtrlArea runs after Load has set the start-number button's visibility, so
        ' Comp.UseRiderStartNumbers decides whether that button ends up visible.
        ConfigCtrlArea()

        'Perform special processing if auto testing is enabled
        If tpAutoTest Then
            'Create and Add AHK1 button
            btn_AHK1 = New Button
            btn_AHK1.Text = "btn_AHK1"
            ' Both auto-test buttons are 20 wide and go into different panels, one in the control
            ' panel and one in the data panel.
            btn_AHK1.Width = 20
            AddHandler btn_AHK1.Click, AddressOf Handler_btn_AHK1_Click
            pnl_FormCtrl.Controls.Add(btn_AHK1)

            'Create and Add AHK2 button
            btn_AHK2 = New Button
            btn_AHK2.Text = "btn_AHK2"
            btn_AHK2.Width = 20
            AddHandler btn_AHK2.Click, AddressOf Handler_btn_AHK2_Click
            pnl_FormData.Controls.Add(btn_AHK2)

        End If

        If Not Comp.FormIsSaved(3) Then
            ' Default mandatory values are written only while the form is unsaved, after the
            ' controls exist.
            SaveDefaultMandentoryValues()
        End If

    End Sub

    Private Sub frm_TPI_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown

        'turn of Close Form Control Button
        Me.ControlBox = False
        'Maximize the screen size
        'Force the screen size to be re-set at Max

        Me.WindowState = FormWindowState.Minimized
        ' Setting Maximized on a form that is already maximized changes nothing, so the form is
        ' minimized first to make the maximize take effect and redo the layout.
        Me.WindowState = FormWindowState.Maximized

        ' The loading flag is cleared only here, after the form is visible; Load expects it to
        ' still be True.
        sp_FormIsLoading(3) = False
        ' This matches the suspend in Load; a nonzero wParam turns redraw back on, and Refresh
        ' repaints everything built while it was off.
        SendMessage(MyMdiClient.Handle, WM_SETREDRAW, -1, 0)
        MyMdiClient.Refresh()
        If tpComfirmWhenFormsOpen Then
            MsgBox("TPI Form has Opened", MsgBoxStyle.Information, "TPI Form has Opened")
        End If

        If Comp.TotNumTPIs > 0 Then
            ' This needs at least one unit, which the count check guarantees.
            btn_TpiNum(1).Focus()
        Else
            lbl_Heading.Focus()
        End If

        DumpNewUserInputControlInfoTPI("BEFORE")
        DumpControlCoordinates()

        ' The checks run after the form is visible and redraw is back on, so any message appears
        ' over a painted form.
        VerifyUnitNamesIntegrity()

        VerifyData()
    End Sub

    Private Sub frm_TPI_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Index 3 identifies this form, as in FormIsSaved(3) and sp_FormIsLoading(3).
        sp_ActiveFormNum = 3
        F0.UpdateMainMenuItems9()
        If tpAutoTest Then
            spDumpWhenBroughtToFront = False
        End If

        ' Sets the value to the spSuppressRebuildOfPanels (mostly TPI use to the default value of False)
        spSuppressRebuildOfPanels = False

    End Sub

#Region "The Form Itself Apply Language"

    Private Sub ApplyLanguage()
        'Apply to the Bottom of the Form Controls
        btn_Save.Text = M15.txtComT001
        btn_Close.Text = M15.txtComT002
        'Apply to the Top of the Form Controls
        btn_ReadRegForms.Text = M15.txtF03T200
        btn_DeleteAll.Text = M15.txtF03T201
        btn_PrintShort.Text = M15.txtF03T202
        btn_PrintPDFLong.Text = M15.txtF03T203
        btn_PrtParents.Text = M15.txtF03T204
        btn_PrtAddInfo.Text = M15.txtF03T205

        ttip_CtrlButton.IsBalloon = True
        ' 20000 ms keeps the balloon tip up for 20 seconds.
        ttip_CtrlButton.AutoPopDelay = 20000
        ttip_CtrlButton.ToolTipTitle = "This page is Dynamic"

    End Sub

#End Region

#Region "The Form Unit 100 - 120  Properties"
    Private Sub ConfigCtrlArea()
        'This is coded directly for the display menu at the top of the forms environment.
        Dim ctrlArea_Y, ColOffSet, RowOffSet As Integer
        Dim desc_Y As Integer
        Dim leftMargin As Integer
        Dim past_X As Integer

        Dim new_Size As Size
        Dim new_Font As Font
        Dim Row1_y As Integer
        Dim Row2_y As Integer
        btn_ReconfigureInputPanels.Text = "Reconfigure Input Panels"

        'This form behaves slightly different than the other forms (Form1 and Form2).
        desc_Y = 180
        ctrlArea_Y = 10


        ' Worked numbers: with x 10, width 166 and offset 10, columns start at 10, 186, 362, 538,
        ' 714, 890 and 1066, so the last column ends at 1232.
        ColOffSet = 10
        ' Rows start at 10, 65 (10 + 50 + 5) and 120.
        RowOffSet = 5
        leftMargin = 0
        new_Size = New Size(166, 50)
        new_Font = New Font("Microsoft Sans Serif", 10, FontStyle.Italic Or FontStyle.Bold)

        btn_ReconfigureInputPanels.Size = new_Size

        btn_ReadRegForms.Size = new_Size
        btn_ReadUKForm.Size = new_Size

        btn_AddNewUnit.Size = new_Size
        btn_DeleteDisplayedTPI.Size = new_Size
        btn_DeleteAll.Size = new_Size

        btn_Sort.Size = new_Size
        btn_PrintShort.Size = new_Size
        btn_PrintPDFLong.Size = new_Size
        btn_PrtParents.Size = new_Size
        btn_PrtAddInfo.Size = new_Size

        btn_PrintStartList.Size = new_Size
        btn_PrintMasterList.Size = new_Size
        btn_ReconfigureStartNumbers.Size = new_Size

        btn_AttachFlagManually.Size = new_Size
        btn_AttachFlagsAutomatically.Size = new_Size

        '******************Set FOnt for all Ctrl Botton
        btn_ReconfigureInputPanels.Font = New_Font
        btn_ReadRegForms.Font = New_Font
        btn_ReadUKForm.Font = New_Font
        btn_AddNewUnit.Font = New_Font
        btn_DeleteDisplayedTPI.Font = New_Font
        btn_DeleteAll.Font = New_Font
        btn_Sort.Font = New_Font
        btn_PrintShort.Font = New_Font
        btn_PrintPDFLong.Font = New_Font
        btn_PrtParents.Font = New_Font
        btn_PrtAddInfo.Font = New_Font
        btn_PrintStartList.Font = New_Font
        btn_PrintMasterList.Font = New_Font
        btn_ReconfigureStartNumbers.Font = New_Font
        btn_AttachFlagManually.Font = New_Font
        btn_AttachFlagsAutomatically.Font = New_Font

        ' Set the Text for the check box controls

        chbox_UseStartNumbers.Text = "Use Rider" & vbNewLine & "Start Numbers"
        chbox_UseNationality.Text = "Use" & vbNewLine & "National Flags"

        ' Under auto-test the single-line texts replace the two-line ones set just above.
        If tpAutoTest Then
            chbox_UseStartNumbers.Text = "Use Start Numbers"
        End If

        If tpAutoTest Then
            chbox_UseNationality.Text = "Use Flags"
        End If

        chbox_UseStartNumbers.Font = New_Font
        chbox_UseNationality.Font = New_Font

        'Determining  Column Starting Points, Column Width is + ColOffset 
        'The first column from the left edge
        past_X = 10

        'Now Set the Second Column = First_X + First_Width + Column Offset
        Dim Column2_X As Integer
        Dim Column3_X As Integer
        Dim Column4_X As Integer
        Dim Column5_X As Integer
        Dim Column6_X As Integer
        Dim Column7_X As Integer

        Column2_X = past_X + new_Size.Width + ColOffSet
        'Set the Third Column = Second_X + Width + Column Offset
        Column3_X = Column2_X + new_Size.Width + ColOffSet
        'Set the Fourth Column = Third_X + Width + Column Offset
        Column4_X = Column3_X + new_Size.Width + ColOffSet
        'Set the Fifth Column = Fourth_X + Width + Column Offset
        Column5_X = Column4_X + new_Size.Width + ColOffSet
        'Set the Sixth Column = Fifth_X + Width + Column Offset
        Column6_X = Column5_X + new_Size.Width + ColOffSet

        'Set the Seventh Column = Sixth_X + Width + Column Offset
        Column7_X = Column6_X + new_Size.Width + ColOffSet

        'Set the three Rows
        Row1_y = ctrlArea_Y
        Row2_y = Row1_y + new_Size.Height + RowOffSet
        Dim Row3_y As Integer
        Row3_y = Row2_y + new_Size.Height + RowOffSet

        'Write the First Column
        btn_ReconfigureInputPanels.Location = New Point(past_X, Row3_y)

        'Write the Second Column  
        btn_ReadRegForms.Location = New Point(Column2_X, Row1_y)
        btn_ReadUKForm.Location = New Point(Column2_X, Row2_y)
        btn_AddNewUnit.Location = New Point(Column2_X, Row3_y)

        'Write the Third Column  
        btn_DeleteDisplayedTPI.Location = New Point(Column3_X, Row1_y)
        btn_DeleteAll.Location = New Point(Column3_X, Row2_y)
        btn_Sort.Location = New Point(Column3_X, Row3_y)


        'Write the forth Column 
        btn_PrintShort.Location = New Point(Column4_X, Row1_y)
        btn_PrintPDFLong.Location = New Point(Column4_X, Row2_y)
        btn_PrtParents.Location = New Point(Column4_X, Row3_y)

        'Write the 5th Column 
        btn_PrtAddInfo.Location = New Point(Column5_X, Row1_y)
        btn_PrintStartList.Location = New Point(Column5_X, Row2_y)
        btn_PrintMasterList.Location = New Point(Column5_X, Row3_y)


        'Write the 6th Column 
        chbox_UseStartNumbers.Location = New Point(Column6_X, Row1_y + 7)
        btn_ReconfigureStartNumbers.Location = New Point(Column6_X, Row2_y)

        'Write the 7th Column 

        chbox_UseNationality.Location = New Point(Column7_X, Row1_y + 7)

        btn_AttachFlagManually.Location = New Point(Column7_X, Row2_y)
        btn_AttachFlagsAutomatically.Location = New Point(Column7_X, Row3_y)

        ' This caption is fixed English text and is not set by ApplyLanguage.
        btn_AttachFlagManually.Text = "Attach National Flag Manually"

        If Comp.UseRiderStartNumbers Then
            btn_ReconfigureStartNumbers.Visible = True
        Else
            btn_ReconfigureStartNumbers.Visible = False
        End If
    End Sub

#End Region

#End Region
End Class
