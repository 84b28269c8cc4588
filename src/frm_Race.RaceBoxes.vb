Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel                  '<---- Add Microsoft Excel 14.0 Object Library under Projekt + References + Com

Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form

 #Region " Declerations1 - Class Level "

    '**********************************
    '*        Form Level CTRLs        *    Modu3aCreateTb-DEF-1a
    '**********************************
    'Form Data.................................................

    'Module 3b, Sub 3, Form Level Controlls................................................
    'Moved From tabCreateTb
    Private lbl_RaceColumnHeading() As Label
    Private gbox_NumRacesIndividualy As GroupBox
    Private cbox_NumRacesIndividualy() As ComboBox
    Private chbox_SwapRacesInEvenHeats() As CheckBox
    ''' <summary>
    ''' Indexed (column, row), both counted from 1.
    ''' </summary>
    Private cbox_Race(,) As ComboBox
    Private chbox_AfinalOnly(,) As CheckBox
    Private gbox_TBRaces As GroupBox
    Private lbl_TieBreakRace As Label
    Private lbl_TieBreakRaceSub() As Label
    Private cbox_TieBreakRace() As ComboBox

    'Moved From Mudle01a................................................
    Private FirstRaceBoxIndentX As Integer
    Private FirstRaceBoxIndentY As Integer
    Private RaceBoxLength As Integer
    Private RaceBoxInterval As Integer
    Private RaceboxChboxInterval As Integer
    Private AfinalChboxLength As Integer

    'Module 3b, Sub 3, Form Level Flags................................................
    'Moved From tabCreateTb
    Private rbtn_RaceType_Dom_ExecuteCode2 As Boolean                       'Need - Used only to identify if current control is activated by user (True) or unde program control (False)
    Private rbtn_RaceType_Int_ExecuteCode2 As Boolean                       'Need - Used only to identify if current control is activated by user (True) or unde program control (False)
    Private rbtn_RaceType_Cust_ExecuteCode2 As Boolean                      'Need - Used only to identify if current control is activated by user (True) or unde program control (False)
    Private rbtn_RaceType_Pony_ExecuteCode2 As Boolean                      'Need - Used only to identify if current control is activated by user (True) or unde program control (False)
    ''' <summary>
    ''' Indexed by tie-break count + 1, using slots 1 to 4. Slot 0 is unused.
    ''' </summary>
    Private rbtn_NumTBRaces_ExecuteCode2() As Boolean                       'Need - Used only to identify if current control is activated by user (True) or unde program control (False)
    ''' <summary>
    ''' While True, an arrow key on these radio buttons shows RadioButtonArrowKeyMessage. It is set
    ''' again after each value applied by click, Enter or Space.
    ''' </summary>
    Private rbtnArrowPressedMsg As Boolean

#End Region      'Done

 #Region "Delete Forms Sub-routines...."

    ''' <summary>
    ''' Builds the column headings, one race combo box per column and row up to sp_MaxNumRaces, the
    ''' A-final check boxes and the tie-break controls. Every control starts hidden. The form-level
    ''' layout fields must hold their values before this runs.
    ''' </summary>
    Public Sub CreateRaceBoxes()
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim L0 As Integer                               'Leftt Indent for First Race Combo Box on First column
        Dim Ltp As Integer                              'Leftt Indent for First Race Combo Box on current column  
        Dim RaceBoxWidth As Integer
        Dim RaceBoxIntervalX As Integer
        Dim ChBoxWidth As Integer
        Dim TBRaceLinesInt As Integer
        Dim T0 As Integer                               'Top Indent for First Race Lable and Combo Box on first row
        Dim Ttp As Integer                              'Top Indent for First Race Combo Box or Race Lable on current row
        Dim RaceHeaderT As Integer
        Dim RaceLineInt As Integer                      'Used to set vertical Spacing between Race lines
        Dim RaceHeaderLeftIndent As Integer
        Dim RaceHeaderTopIndent As Integer

        'Module 3b, Sub 3, Lokal Declarations...................................
        'Moved From tabCreateTb
        'Variables
        L0 = FirstRaceBoxIndentX
        RaceBoxWidth = RaceBoxLength
        RaceBoxIntervalX = RaceBoxInterval
        ChBoxWidth = RaceboxChboxInterval
        TBRaceLinesInt = AfinalChboxLength

        T0 = FirstRaceBoxIndentY        'Local
        RaceLineInt = 25        'Vertical Spacing between Race lines
        ' Places the tie-break label 20 px below the last race row. With T0 100, sp_MaxNumRaces 10
        ' and 25 px rows, it lands at 370.
        RaceHeaderT = T0 + sp_MaxNumRaces * RaceLineInt + 20        'Used to Find Vertical Position of "TieBreak Race" Label. Assume 20 separation
        RaceHeaderLeftIndent = L0
        ' Column headings sit 50 px above the first race row.
        RaceHeaderTopIndent = T0 - 50

        'Adding Race Column Header Labels (Session Header Labels) on formData
        For j = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals                         'For each races Ka - Kz
            ' Column x = L0 + (j - 1) * (RaceBoxWidth + RaceBoxIntervalX). With L0 20, width 100
            ' and interval 20, column 3 starts at 260.
            Ltp = L0 + (RaceBoxWidth + RaceBoxIntervalX) * (j - 1)                                  'Find x-Value (Left Indent) of current column
            ' A second double final is moved right by ChBoxWidth + TBRaceLinesInt. This leaves
            ' room for the A-final check boxes drawn right of the column before it.
            If Comp.isSecondDblFinal(j) Then                                                        'If SecondDblFinal....
                Ltp += (ChBoxWidth + TBRaceLinesInt)                                                'Get next Afinal Posisjon
            End If
            ' lbl_RaceColumnHeading is not resized here. It needs a slot for every column index
            ' from 1 up.
            lbl_RaceColumnHeading(j) = New Label                                                    'Add Label for each session
            lbl_RaceColumnHeading(j).Text = Comp.SessionDesc(j, False, False)
            lbl_RaceColumnHeading(j).Location = New Point(Ltp, RaceHeaderTopIndent)
            lbl_RaceColumnHeading(j).Font = New Font("Arial", 18, FontStyle.Bold Or FontStyle.Italic)
            lbl_RaceColumnHeading(j).AutoSize = True
            pnl_FormData.Controls.Add(lbl_RaceColumnHeading(j))
        Next

        'Adding Race Combo Boxes (One for each race) on formData
        ReDim cbox_Race(6, sp_MaxNumRaces)
        ReDim chbox_AfinalOnly(6, sp_MaxNumRaces)
        For j = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals                 'For each Session(column)
            k = j
            ' Gives the same column position as the heading formula above, written as k pitches
            ' minus one pitch. Both formulas must change together, or the headings drift away from
            ' their race boxes.
            Ltp = L0 + k * (RaceBoxWidth + RaceBoxIntervalX) - (RaceBoxWidth + RaceBoxIntervalX)      'Find x-Value (Left Indent) of current column
            If Comp.isSecondDblFinal(j) Then                                                'If SecondDblFinal....
                Ltp += (ChBoxWidth + TBRaceLinesInt)                                        'Get next Afinal Posisjon
            End If
            For i = 1 To sp_MaxNumRaces                                                         'For each jjth (row) RaceNumber
                ' Row i top is T0 + (i - 1) * 25, so row 1 is at T0 and row 4 at T0 + 75.
                Ttp = T0 + i * RaceLineInt - RaceLineInt                                        'Find y-Value(Top Indent) of current jjth Race
                cbox_Race(j, i) = New ComboBox
                ' The name encodes column and row as "j.i", so "3.5" is column 3, row 5. The
                ' A-final check box carries the same text in AccessibleName.
                cbox_Race(j, i).Name = CStr(j) & "." & CStr(i)
                cbox_Race(j, i).Location = New Point(Ltp, Ttp)
                cbox_Race(j, i).Size = New Size(RaceBoxWidth, 10)   '10 letst å sette en høyde her men overskryves av standar fra windowsk
                cbox_Race(j, i).DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
                AddHandler CType(cbox_Race(j, i), System.Windows.Forms.ComboBox).SelectedIndexChanged, New System.EventHandler(AddressOf Handler_cbox_Race_RaceHasChanged2)
                AddHandler CType(cbox_Race(j, i), System.Windows.Forms.ComboBox).MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Handler_cbox_Race_MouseDown)
                pnl_FormData.Controls.Add(cbox_Race(j, i))                              '36a-def-8
                cbox_Race(j, i).Visible = False
                'Check Box
                If Comp.isFinal(j) Then
                    chbox_AfinalOnly(j, i) = New CheckBox
                    chbox_AfinalOnly(j, i).AccessibleName = CStr(j) & "." & CStr(i)
                    chbox_AfinalOnly(j, i).Location = New Point(Ltp + (cbox_Race(j, i).Width) + 10, Ttp)
                    chbox_AfinalOnly(j, i).Text = "A"
                    ' In auto-test mode the row number is appended, giving for example "A3", so
                    ' each box has distinct text.
                    If tpAutoTest Then
                        chbox_AfinalOnly(j, i).Text = chbox_AfinalOnly(j, i).Text & CStr(i)
                    End If

                    chbox_AfinalOnly(j, i).Width = TBRaceLinesInt
                    AddHandler chbox_AfinalOnly(j, i).MouseClick, AddressOf Handler_chbox_AfinalOnly_MouseClick
                    pnl_FormData.Controls.Add(chbox_AfinalOnly(j, i))
                    chbox_AfinalOnly(j, i).Visible = False
                End If
            Next
        Next

        'Add TieBreak Races groupbox for showing Tie Break Race line
        gbox_TBRaces = New GroupBox
        gbox_TBRaces.Font = New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        pnl_FormData.Controls.Add(gbox_TBRaces)

        lbl_TieBreakRace = New Label                           'Creates and Adds the Label
        lbl_TieBreakRace.Location = New Point(RaceHeaderLeftIndent, RaceHeaderT)
        lbl_TieBreakRace.Text = txtF02T401
        lbl_TieBreakRace.AutoSize = True
        lbl_TieBreakRace.ForeColor = Color.Black
        lbl_TieBreakRace.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        gbox_TBRaces.Controls.Add(lbl_TieBreakRace)
        lbl_TieBreakRace.Visible = False

        For i = 1 To 3
            ' lbl_TieBreakRaceSub is not resized here. It needs slots up to index 3.
            lbl_TieBreakRaceSub(i) = New Label                           'Creates and Adds the Label
            lbl_TieBreakRaceSub(i).AutoSize = True
            lbl_TieBreakRaceSub(i).ForeColor = Color.Black
            lbl_TieBreakRaceSub(i).Font = New Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
            gbox_TBRaces.Controls.Add(lbl_TieBreakRaceSub(i))
            lbl_TieBreakRaceSub(i).Visible = False
        Next

        ' Slots 1 to 3 are used, one per possible tie-break race. Slot 0 stays empty.
        ReDim cbox_TieBreakRace(3)                      ' Must be DIM ed after NumTieBreakRace is set....
        'Adding lines and controller for TieBreak Races (One for each race)
        For i = 1 To 3
            cbox_TieBreakRace(i) = New ComboBox
            cbox_TieBreakRace(i).Name = CStr(i)
            ' All three tie-break boxes get the same position, 20 px past the label's width. Which
            ' of them shows is decided by visibility.
            cbox_TieBreakRace(i).Location = New Point(RaceHeaderLeftIndent + lbl_TieBreakRace.Width + 20, RaceHeaderT)
            cbox_TieBreakRace(i).Size = New Size(RaceBoxWidth, 10)
            'The line below is placed here not with the rest of the font methods because the controll is not acessabel at the place wihre
            cbox_TieBreakRace(i).Font = New Font(spScreenFontName, 8.25F, FontStyle.Regular)
            cbox_TieBreakRace(i).DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            AddHandler CType(cbox_TieBreakRace(i), System.Windows.Forms.ComboBox).SelectedIndexChanged, New System.EventHandler(AddressOf Handler_cbox_RaceTB_RaceHasChanged2)
            AddHandler CType(cbox_TieBreakRace(i), System.Windows.Forms.ComboBox).MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Handler_cbox_RaceTB_MouseDown)
            gbox_TBRaces.Controls.Add(cbox_TieBreakRace(i))
            cbox_TieBreakRace(i).Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Builds the group box with one race-count combo box and one SWAP check box per column, lined
    ''' up with the race columns below.
    ''' </summary>
    Private Sub Define_gbox_NumRacesIndividualy()

        'Local Decelrastions................................................
        Dim i As Integer
        Dim j As Integer
        Dim L0 As Integer
        Dim BoxWidth As Integer
        Dim BoxHeight As Integer
        Dim BoxHorzInterval As Integer
        Dim NumRacesLableHeight As Integer
        Dim ComSessionsBoxInSubTitleWidth As Integer
        Dim GboxWidth As Integer


        'To Keep the Code Clean in the long "If" strukture below....
        BoxWidth = 30   'Height of Label in GroupBox
        BoxHeight = 20   'Height of CbOx in GroupBox
        BoxHorzInterval = 50  'Width of Cbox
        NumRacesLableHeight = 15                    'set the height of the NumRaceLable, to be used as Offset
        L0 = CInt(FirstRaceBoxIndentX)

        ' This width makes the step between count boxes equal to RaceBoxLength + RaceBoxInterval,
        ' which is the same pitch as the race columns. So each count box sits above its own
        ' column. With RaceBoxLength 100 and RaceBoxInterval 20, the step is 50 + 70 = 120, and
        ' box 2 starts at 20 + 120 = 140.
        ComSessionsBoxInSubTitleWidth = RaceBoxLength + RaceBoxInterval - BoxHorzInterval

        'Setup and add group box...................................................
        gbox_NumRacesIndividualy = New GroupBox
        gbox_NumRacesIndividualy.Text = txtF02T301
        gbox_NumRacesIndividualy.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        gbox_NumRacesIndividualy.ForeColor = Color.Black
        gbox_NumRacesIndividualy.Location = New Point(L0, 225)               'Assume 20 indent from previous
        ' The width is the larger of two values: the span of all race columns, or 1.1 times
        ' FindGroupboxWidth. Four columns of 100 with 20 px gaps span 460. If FindGroupboxWidth
        ' returns 500, the box is 550 wide. Text and Font are set above, before the box is passed
        ' in.
        If (Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals) * RaceBoxLength + (Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals - 1) * RaceBoxInterval < FindGroupboxWidth(gbox_NumRacesIndividualy) * 1.1 Then
            GboxWidth = CInt(FindGroupboxWidth(gbox_NumRacesIndividualy) * 1.1)
        Else
            GboxWidth = (Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals) * RaceBoxLength + (Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals - 1) * RaceBoxInterval
        End If
        ' Height is BoxWidth + BoxHeight + NumRacesLableHeight, which is 30 + 20 + 15 = 65.
        gbox_NumRacesIndividualy.Size = New Size(GboxWidth, BoxWidth + BoxHeight + NumRacesLableHeight)                'Regner ut bredden basert på GameNames write

        pnl_FormCtrl.Controls.Add(gbox_NumRacesIndividualy)                  'Add control to panel 

        'Add Sub-Controlls.................................................. 
        For i = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            ' cbox_NumRacesIndividualy and chbox_SwapRacesInEvenHeats are not resized here. They
            ' need a slot for every column index from 1 up.
            cbox_NumRacesIndividualy(i) = New ComboBox
            cbox_NumRacesIndividualy(i).Name = CStr(i)
            cbox_NumRacesIndividualy(i).Font = New Font("Arial", 9, FontStyle.Regular)                           'This properity must be set before diplaying tHe box.
            cbox_NumRacesIndividualy(i).Location = New Point(20 + (i - 1) * (BoxHorzInterval + ComSessionsBoxInSubTitleWidth), BoxWidth)           'X- og Y verdi i from top left of RaceNumber Lable
            cbox_NumRacesIndividualy(i).Size = New Size(BoxHorzInterval, BoxHeight)
            cbox_NumRacesIndividualy(i).DropDownStyle = ComboBoxStyle.DropDownList     'Add to right click help menu when Useful
            AddHandler CType(cbox_NumRacesIndividualy(i), System.Windows.Forms.ComboBox).MouseDown, New System.Windows.Forms.MouseEventHandler(AddressOf Handler_cbox_NumRacesIndividualy_MouseDown)
            AddHandler cbox_NumRacesIndividualy(i).SelectedIndexChanged, AddressOf Handler_cbox_NumRacesIndividualy_SelectedIndexChanged
            gbox_NumRacesIndividualy.Controls.Add(cbox_NumRacesIndividualy(i))                  'Add control to GroupBox
            cbox_NumRacesIndividualy(i).Visible = False
            ' And add the ComboBox Items laiter.....
            cbox_NumRacesIndividualy(i).Items.Clear()
            ' Item index = count - sp_MinNumRaces. With sp_MinNumRaces 1, a count of 4 is item 3.
            For j = sp_MinNumRaces To sp_MaxNumRaces
                cbox_NumRacesIndividualy(i).Items.Add(j.ToString)
            Next

            ' Shows the whole list without scrolling. WinForms throws ArgumentOutOfRangeException
            ' for a value below 1 or above 100. So sp_MinNumRaces must not exceed sp_MaxNumRaces,
            ' and the range may hold at most 100 values.
            cbox_NumRacesIndividualy(i).MaxDropDownItems = sp_MaxNumRaces - sp_MinNumRaces + 1
            'Add a CheckBox that can controle if Race in even and odd game are swaped
            chbox_SwapRacesInEvenHeats(i) = New CheckBox()
            chbox_SwapRacesInEvenHeats(i).Name = CStr(i)                'Used in the CheckBox CheckChanged Event Handler
            chbox_SwapRacesInEvenHeats(i).Text = "SWAP"
            chbox_SwapRacesInEvenHeats(i).Font = New Font("Arial", 9, FontStyle.Regular)                           'This properity must be set before diplaying tHe box.
            ' Uses the same pitch as the count box, 60 px further right. The count box starts at
            ' 20 and is 50 wide, which leaves a 10 px gap.
            chbox_SwapRacesInEvenHeats(i).Location = New Point(80 + (i - 1) * (BoxHorzInterval + ComSessionsBoxInSubTitleWidth), BoxWidth + 4)
            chbox_SwapRacesInEvenHeats(i).AutoSize = True
            AddHandler chbox_SwapRacesInEvenHeats(i).MouseDown, AddressOf Handler_chbox_SwapRacesInEvenHeats_MouseDown
            AddHandler chbox_SwapRacesInEvenHeats(i).CheckedChanged, AddressOf Handler_chbox_SwapRacesInEvenHeats_CheckedChanged
            gbox_NumRacesIndividualy.Controls.Add(chbox_SwapRacesInEvenHeats(i))                  'Add control to GroupBox
            chbox_SwapRacesInEvenHeats(i).Visible = False
        Next

        If tpAutoTest Then
            Dim FindControlSavePoint As System.Drawing.Point
            Dim S As String

            ' The path is fixed. StreamWriter throws DirectoryNotFoundException if the folder does
            ' not exist.
            Using sw As New System.IO.StreamWriter("D:\AutoTestTemp\AutoHotKeyInput1.txt")
                For i = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
                    FindControlSavePoint = New Point(cbox_NumRacesIndividualy(i).Width / 2, cbox_NumRacesIndividualy(i).Height / 2)
                    ' Each line holds the screen X of the box centre padded to 10 characters, then
                    ' the Y. For example, X 345 and Y 612 give "345       612".
                    S = CStr(cbox_NumRacesIndividualy(i).PointToScreen(FindControlSavePoint).X) & "            "
                    S = Microsoft.VisualBasic.Left(S, 10)
                    S = S & CStr(cbox_NumRacesIndividualy(i).PointToScreen(FindControlSavePoint).Y)
                    sw.WriteLine(S)
                Next
            End Using

        End If

    End Sub

    ''' <summary>
    ''' Clears every race name, the tie-break races in use and all A-final-only flags once the user
    ''' types YES. Then the data is verified, the competition file is written and the main menu is
    ''' refreshed.
    ''' </summary>
    Private Sub btn_DeleteAll_Click(sender As Object, e As EventArgs) Handles btn_DeleteAll.Click

        'OK Box Values...........................................................
        Dim i As Integer
        Dim j As Integer
        Dim UserResponce As DialogResult = System.Windows.Forms.DialogResult.None

        'SaveConfirmBox Values...................................................
        Dim TourInfoSaved As Boolean = False        'All Formes Variables........
        Dim MakeTourInfoSaved As Boolean = False
        Dim PlayerListSaved As Boolean = False
        Dim Module3Saved As Boolean = False

        Dim RbkUpdatesMade As Boolean = False
        Dim CompDataUpdatesMade As Boolean = False
        Dim ModuleDiscription As String

        Dim CRVisable As Boolean = False    'Used in call to ReleaseOpenForms1
        Dim ResultVisable As Boolean = False    'Used in call to ReleaseOpenForms1
        Dim DrawVisable As Boolean = False    'Used in call to ReleaseOpenForms1
        Dim MainVisable As Boolean = False    'Used in call to ReleaseOpenForms1

        Dim RepaintOSS As Boolean = False

        Dim SavInfo(5) As String

        'Start Message specific Code
        ModuleDiscription = "Delete all Races in Race List"

        'Start Program Flow
        'Start of Veryfing if this method can Run....
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            UserResponce = System.Windows.Forms.DialogResult.Cancel
        End If

        'Start of Comfirm intention message box....
        If UserResponce = System.Windows.Forms.DialogResult.None Then 'if PYes not changet by verification, ask if the use really want to Dlete all races
            Dim msg0a As String = "Do you realy want to delete all races?"          'Comfirm the OK is intented
            Dim msg0b As String = "Write 'YES' in the line below and press OK to confirm that you do want to delete all races."
            ' InputBox returns an empty string when cancelled. So cancelling, like any text other
            ' than "yes" in any letter case, stops the deletion.
            If InputBox(msg0a & vbCrLf & vbCrLf & msg0b, "Delete all races....").ToLower <> "yes" Then
                UserResponce = System.Windows.Forms.DialogResult.Cancel
            End If
        End If

        If UserResponce = System.Windows.Forms.DialogResult.None Then
            '********************************
            '*    Save-Confirm-Box Controlls   *
            '********************************
            'Data for SaveConfirmBox.wfm
            If Comp.FormIsSaved(5) Then
                Module3Saved = True
                SavInfo(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If RepaintOSS Or Module3Saved Then
                MainVisable = True
            End If
        End If

        'Diplay the message
        If UserResponce = System.Windows.Forms.DialogResult.OK Or UserResponce = System.Windows.Forms.DialogResult.None Then
            If TourInfoSaved Or MakeTourInfoSaved Or PlayerListSaved Or Module3Saved Then
                Dim x1 As New frm_SaveConfirm1a(Me.Name, TourInfoSaved, MakeTourInfoSaved, PlayerListSaved, Module3Saved, SavInfo)
                UserResponce = x1.ShowDialog()
                x1.Dispose()
            ElseIf spDisSaveMsg1 Then           'If cheaked not to display the meassage...
                UserResponce = System.Windows.Forms.DialogResult.OK     'Allways use Ok....
            Else
                ' The array is shared with the dialog. If the dialog writes True to element 0,
                ' that value is seen here after ShowDialog and sets spDisSaveMsg1, so this dialog
                ' is skipped next time.
                Dim tempVar(0) As Boolean   'Kan ikke asseskeres som Public variabl, derfor må den innom Prosedern under
                Dim x As New frm_SaveConfirm2(Me.Name, "N/A", ModuleDiscription, tempVar)
                UserResponce = x.ShowDialog()
                x.Dispose()
                If tempVar(0) Then
                    spDisSaveMsg1 = True
                End If
            End If
        End If

        'ProgramEndFlowStart
        If UserResponce = System.Windows.Forms.DialogResult.OK AndAlso (CRVisable Or ResultVisable Or DrawVisable Or MainVisable) Then
            ReleaseOpenForms1(Me.Name, 1, CRVisable, ResultVisable, DrawVisable, MainVisable, RbkUpdatesMade, CompDataUpdatesMade)        '36a-10
            ReleaseOpenForms2(Me.Name, 1, TourInfoSaved, MakeTourInfoSaved, PlayerListSaved, Module3Saved, RbkUpdatesMade, CompDataUpdatesMade)        '36a-11
        End If

        If UserResponce = System.Windows.Forms.DialogResult.OK Then
            For j = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
                For i = 1 To sp_MaxNumRaces
                    ' Setting Text to an empty string on a DropDownList box clears its selection,
                    ' which can raise SelectedIndexChanged. So the race handler may run for each
                    ' box during this loop.
                    cbox_Race(j, i).Text = ""      'Delete Setting TecnicalData
                    Comp.RaceName(j, i) = ""
                Next
            Next

            ' Only the tie-break slots in use are cleared, up to Comp.NumTBRaces and at most 3.
            ' Higher slots keep their values.
            If Comp.NumTBRaces >= 1 Then
                cbox_TieBreakRace(1).Text = ""     'Delete Setting TecnicalData
                Comp.TB_Race(1) = ""
                If Comp.NumTBRaces >= 2 Then
                    cbox_TieBreakRace(2).Text = ""     'Delete Setting TecnicalData
                    Comp.TB_Race(2) = ""
                    If Comp.NumTBRaces >= 3 Then
                        cbox_TieBreakRace(3).Text = ""     'Delete Setting TecnicalData
                        Comp.TB_Race(3) = ""
                    End If
                End If
            End If

            ' Assumes a check box exists for every column from FirstFinal to LastFinal. That holds
            ' only while these are exactly the columns where Comp.isFinal is True in
            ' CreateRaceBoxes. Any other slot is Nothing.
            For j = CInt(Comp.FirstFinal()) To CInt(Comp.LastFinal())
                For i = 1 To sp_MaxNumRaces
                    chbox_AfinalOnly(j, i).Checked = False      'Delete Setting TecnicalData
                    Comp.AfinalOnly(j, i) = False
                Next
            Next
            If RepaintOSS Then BringForewardChangesToOSS()   '02-Used when bringing forewards changes to OSS
            ' Data is verified before it is written, and the main menu is updated last.
            VerifyData()
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()
        ElseIf UserResponce <> System.Windows.Forms.DialogResult.Cancel Then
            MsgBox("Internal Error! Invalid UserResponce in <" & ModuleDiscription & ">" & vbCrLf & vbCrLf &
                   "UserResponce = " & UserResponce)
        End If

        'Dump back in (Controll might have moved)...
        DumpSnapShotFormInfo("DeleteAll")
        DumpNewUserInputControlInfoRace("AFTER")
    End Sub

    ''' <summary>
    ''' Each button's AccessibleName holds its tie-break count, 0 to 3, and CInt throws if it is not
    ''' a number. Clicking the count already stored changes nothing except setting
    ''' rbtnArrowPressedMsg again.
    ''' </summary>
    Private Sub rbtn_NumTBRaces_MouseClick(sender As Object, e As EventArgs) Handles rbtn_NumTBRaces3.MouseClick, rbtn_NumTBRaces2.MouseClick, rbtn_NumTBRaces1.MouseClick, rbtn_NumTBRaces0.MouseClick
        Dim NewValue As Integer
        Dim i As Integer

        NewValue = CInt(CType(sender, RadioButton).AccessibleName)
        If NewValue <> Comp.NumTBRaces Then
            For i = 1 To 4
                rbtn_NumTBRaces_ExecuteCode2(i) = False
            Next
            ' All four flags are cleared first. Then only the flag for this count (index count +
            ' 1, so 1 to 4) is True, and only while the change is processed. This marks the change
            ' as user input.
            rbtn_NumTBRaces_ExecuteCode2(NewValue + 1) = True
            ProcessUserInputNumTieBreakRaces(NewValue)
            rbtn_NumTBRaces_ExecuteCode2(NewValue + 1) = False
        End If
        ' Set after every click, including a click on the count already stored.
        rbtnArrowPressedMsg = True
    End Sub

    Private Sub rbtn_NumTBRaces_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles rbtn_NumTBRaces3.PreviewKeyDown, rbtn_NumTBRaces2.PreviewKeyDown, rbtn_NumTBRaces1.PreviewKeyDown, rbtn_NumTBRaces0.PreviewKeyDown
        Dim NewValue As Integer
        Dim i As Integer

        NewValue = CInt(CType(sender, RadioButton).AccessibleName)
        ' Arrow keys move the check between radio buttons without raising MouseClick, so no change
        ' is applied here. A message is shown instead, and only while rbtnArrowPressedMsg is True.
        ' Only Enter or Space applies a value.
        If e.KeyCode = System.Windows.Forms.Keys.Up Or
            e.KeyCode = System.Windows.Forms.Keys.Down Or
            e.KeyCode = System.Windows.Forms.Keys.Left Or
            e.KeyCode = System.Windows.Forms.Keys.Right Then
            If rbtnArrowPressedMsg Then
                RadioButtonArrowKeyMessage(rbtnArrowPressedMsg)
            End If

        ElseIf e.KeyCode = System.Windows.Forms.Keys.Enter Or e.KeyCode = System.Windows.Forms.Keys.Space Then
            If NewValue <> Comp.NumTBRaces Then
                For i = 1 To 4
                    rbtn_NumTBRaces_ExecuteCode2(i) = False
                Next
                rbtn_NumTBRaces_ExecuteCode2(NewValue + 1) = True
                ProcessUserInputNumTieBreakRaces(NewValue)
                rbtn_NumTBRaces_ExecuteCode2(NewValue + 1) = False
                rbtnArrowPressedMsg = True      'Do this here as the Key may be pressed Down (no arrow-key movment) before up.
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets Comp.NumTBRaces after the save confirmation. If the confirmation is cancelled, or
    ''' PreFormsClosed(1) refuses it, the button matching the stored count is checked again, because
    ''' the click has already moved the check. A stored value outside 0 to 3 leaves the buttons as
    ''' they are.
    ''' </summary>
    Private Sub ProcessUserInputNumTieBreakRaces(ByVal NewValue As Integer)
        Dim UserResponce As DialogResult = System.Windows.Forms.DialogResult.None

        'SaveConfirmBox Values...................................................
        Dim TourInfoSaved As Boolean = False        'All Formes Variables........
        Dim MakeTourInfoSaved As Boolean = False
        Dim PlayerListSaved As Boolean = False
        Dim Module3Saved As Boolean = False

        Dim Rbk1SavSt As Boolean = False
        Dim Rbk2SavSt As Boolean = False

        Dim RbkUpdatesMade As Boolean = False
        Dim CompDataUpdatesMade As Boolean = False
        Dim ModuleDiscription As String

        Dim CRVisable As Boolean = False    'Used in call to ReleaseOpenForms1
        Dim ResultVisable As Boolean = False    'Used in call to ReleaseOpenForms1
        Dim DrawVisable As Boolean = False    'Used in call to ReleaseOpenForms1
        Dim MainVisable As Boolean = False    'Used in call to ReleaseOpenForms1

        Dim RepaintOSS As Boolean = False

        Dim SavInfo(5) As String

        'Start Message specific Code
        ModuleDiscription = "Updating the number of Tie-Break Races"

        'Start Program Flow
        'Start of Veryfing if this method can Run....
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            UserResponce = System.Windows.Forms.DialogResult.Cancel
        End If

        'Diplay the message
        If UserResponce = System.Windows.Forms.DialogResult.OK Or UserResponce = System.Windows.Forms.DialogResult.None Then
            If TourInfoSaved Or MakeTourInfoSaved Or PlayerListSaved Or Module3Saved Then
                Dim x1 As New frm_SaveConfirm1a(Me.Name, TourInfoSaved, MakeTourInfoSaved, PlayerListSaved, Module3Saved, SavInfo)
                UserResponce = x1.ShowDialog()
                x1.Dispose()
            ElseIf spDisSaveMsg1 Then           'If cheaked not to display the meassage...
                UserResponce = System.Windows.Forms.DialogResult.OK     'Allways use Ok....
            Else
                Dim tempVar(0) As Boolean   'Kan ikke asseskeres som Public variabl, derfor må den innom Prosedern under
                Dim x As New frm_SaveConfirm2(Me.Name, "N/A", ModuleDiscription, tempVar)
                UserResponce = x.ShowDialog()
                x.Dispose()
                If tempVar(0) Then
                    spDisSaveMsg1 = True
                End If
            End If
        End If

        'ProgramEndFlowStart
        If UserResponce = System.Windows.Forms.DialogResult.OK AndAlso (CRVisable Or ResultVisable Or DrawVisable Or MainVisable) Then
            ReleaseOpenForms1(Me.Name, 1, CRVisable, ResultVisable, DrawVisable, MainVisable, RbkUpdatesMade, CompDataUpdatesMade)        '36a-10
            ReleaseOpenForms2(Me.Name, 1, TourInfoSaved, MakeTourInfoSaved, PlayerListSaved, Module3Saved, Rbk1SavSt, Rbk2SavSt)        '36a-11
        End If

        If UserResponce = System.Windows.Forms.DialogResult.OK Then
            Comp.NumTBRaces = NewValue

            If RepaintOSS Then BringForewardChangesToOSS()   '02-Used when bringing forewards changes to OSS
            VerifyData()
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()
        ElseIf UserResponce <> System.Windows.Forms.DialogResult.Cancel Then      'Hvis annen knapp en CANCEL (avbryt). 
            MsgBox("Internal Error! Invalid UserResponce in <" & ModuleDiscription & ">" & vbCrLf & vbCrLf &
                   "UserResponce = " & UserResponce)
        Else        'Retstore NumTbReaces....
            Select Case Comp.NumTBRaces
                Case 0
                    rbtn_NumTBRaces0.Checked = True
                Case 1
                    rbtn_NumTBRaces1.Checked = True
                Case 2
                    rbtn_NumTBRaces2.Checked = True
                Case 3
                    rbtn_NumTBRaces3.Checked = True
                Case Else
            End Select
        End If

        ' Runs on every path, so the visible tie-break boxes follow Comp.NumTBRaces whether it was
        ' changed or restored.
        Sett_RaceBokser_Visible()    'Showes the correct race boxes (hide not used)

        'Dump back in (Controll might have moved)...
        DumpSnapShotFormInfo("NumTBRace")
        DumpNewUserInputControlInfoRace("AFTER")
    End Sub

    ''' <summary>
    ''' AccessibleName holds "Int", "Dom", "Pony" or "Cust" and is compared with Comp.RaceType. Any
    ''' other name sets no flag and calls nothing. Choosing the current type returns before
    ''' rbtnArrowPressedMsg is set, unlike the tie-break buttons.
    ''' </summary>
    Private Sub rbtn_RaceType_MouseClick(sender As Object, e As EventArgs) Handles rbtn_RaceType_Pony.MouseClick, rbtn_RaceType_Cust.MouseClick, rbtn_RaceType_Dom.MouseClick, rbtn_RaceType_Int.MouseClick
        Dim newRBCName As String

        newRBCName = CType(sender, RadioButton).AccessibleName
        If newRBCName = Comp.RaceType Then
            Exit Sub
        Else
            ' All four flags are cleared. Then only the chosen type's flag is True, for the
            ' duration of ProcessUserInputRaceType, so its handlers can tell user input from a
            ' change made by code.
            rbtn_RaceType_Dom_ExecuteCode2 = False
            rbtn_RaceType_Int_ExecuteCode2 = False
            rbtn_RaceType_Cust_ExecuteCode2 = False
            rbtn_RaceType_Pony_ExecuteCode2 = False
            Select Case newRBCName
                Case "Int"
                    rbtn_RaceType_Int_ExecuteCode2 = True
                    ProcessUserInputRaceType(newRBCName)
                    rbtn_RaceType_Int_ExecuteCode2 = False
                Case "Dom"
                    rbtn_RaceType_Dom_ExecuteCode2 = True
                    ProcessUserInputRaceType(newRBCName)
                    rbtn_RaceType_Dom_ExecuteCode2 = False
                Case "Pony"
                    rbtn_RaceType_Pony_ExecuteCode2 = True
                    ProcessUserInputRaceType(newRBCName)
                    rbtn_RaceType_Pony_ExecuteCode2 = False
                Case "Cust"
                    rbtn_RaceType_Cust_ExecuteCode2 = True
                    ProcessUserInputRaceType(newRBCName)
                    rbtn_RaceType_Cust_ExecuteCode2 = False
            End Select
        End If
        rbtnArrowPressedMsg = True
    End Sub

    Private Sub rbtn_RaceType_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles rbtn_RaceType_Pony.PreviewKeyDown, rbtn_RaceType_Cust.PreviewKeyDown, rbtn_RaceType_Dom.PreviewKeyDown, rbtn_RaceType_Int.PreviewKeyDown
        Dim newRBCName As String

        newRBCName = CType(sender, RadioButton).AccessibleName
        If e.KeyCode = System.Windows.Forms.Keys.Up Or
            e.KeyCode = System.Windows.Forms.Keys.Down Or
            e.KeyCode = System.Windows.Forms.Keys.Left Or
            e.KeyCode = System.Windows.Forms.Keys.Right Then
            If rbtnArrowPressedMsg Then
                RadioButtonArrowKeyMessage(rbtnArrowPressedMsg)
            End If

        ElseIf e.KeyCode = System.Windows.Forms.Keys.Enter Or e.KeyCode = System.Windows.Forms.Keys.Space Then
            If newRBCName = Comp.RaceType Then
                Exit Sub
            Else
                rbtn_RaceType_Dom_ExecuteCode2 = False
                rbtn_RaceType_Int_ExecuteCode2 = False
                rbtn_RaceType_Cust_ExecuteCode2 = False
                rbtn_RaceType_Pony_ExecuteCode2 = False
                Select Case newRBCName
                    Case "Int"
                        rbtn_RaceType_Int_ExecuteCode2 = True
                        ProcessUserInputRaceType(newRBCName)
                        rbtn_RaceType_Int_ExecuteCode2 = False
                    Case "Dom"
                        rbtn_RaceType_Dom_ExecuteCode2 = True
                        ProcessUserInputRaceType(newRBCName)
                        rbtn_RaceType_Dom_ExecuteCode2 = False
                    Case "Pony"
                        rbtn_RaceType_Pony_ExecuteCode2 = True
                        ProcessUserInputRaceType(newRBCName)
                        rbtn_RaceType_Pony_ExecuteCode2 = False
                    Case "Cust"
                        rbtn_RaceType_Cust_ExecuteCode2 = True
                        ProcessUserInputRaceType(newRBCName)
                        rbtn_RaceType_Cust_ExecuteCode2 = False
                End Select
            End If
            rbtnArrowPressedMsg = True      'Do this here as the Key may be pressed Down (no arrow-key movment) before up.
        End If

    End Sub
#End Region     'Done

End Class
