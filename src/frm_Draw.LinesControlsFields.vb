' Builds the per-line controls of the draw form and decides which of its buttons are enabled or
' shown. CreateOneMoreLine adds one line to a heat in every session, creating a number box, a name
' box and a move button stored under cKey(session, heat, line), wiring them to shared handlers and
' adding them hidden to pnl_FormData. EnableDisableControls2 scans Comp's draw numbers and names,
' sorts them into none, some or all filled, enables the main buttons by Comp.DrawMode, and shows
' move buttons only for lines and heats that hold data. Several older entry points show a message
' and then stop the application with End. The print button picks the new or old print routine
' depending on the auto-test number.
Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Flags, indexed from 1 by session, heat and line, marking which lines hold data;
    ''' EnableDisableControls2 rebuilds it on each call and reads it to decide which move buttons to
    ''' show.
    ''' </summary>
    Private tbox_DrawNumber_ExecuteCode2 As Boolean(,,)
    ''' <summary>
    ''' Sized alongside the number flags when a line is created.
    ''' </summary>
    Private tbox_DrawName_ExecuteCode2 As Boolean(,,)

    ''' <summary>
    ''' Adds line NumCreatedLines(cH) + 1 to heat cH in every session from 1 to Comp.NumSessions.
    ''' For example, if NumCreatedLines(2) = 4, it creates controls named "1.2.5", "2.2.5" and so
    ''' on. The count is written back only after all sessions are done.
    ''' </summary>
    Private Sub CreateOneMoreLine(ByVal cH As Integer)
        ' *************************************************
        ' Create a New Line
        ' *************************************************

        Dim cL As Integer                ' Current Line

        ' The name box is 200 by 21 and the move button 20 by 20; with these values Column_Width
        ' and Line_Height both work out to 30.
        Dim tbox2_DrawNumber_Width As Integer = 200
        Dim tbox2_DrawNumber_Height As Integer = 21
        Dim btn2_MoveTPI_Width As Integer = 20
        Dim btn2_MoveTPI_Height As Integer = 20
        Dim Column_Width As Integer = btn2_MoveTPI_Width + 10
        Dim Line_Height As Integer = tbox2_DrawNumber_Height + 9


        cL = NumCreatedLines(cH) + 1

        ' ReDim without Preserve reallocates both flag arrays and resets every element to False.
        ' They are sized by the first session's heat count and the new line count.
        ReDim Me.tbox_DrawNumber_ExecuteCode2(Comp.NumSessions, Comp.NumHeats(1), cL)
        ReDim Me.tbox_DrawName_ExecuteCode2(Comp.NumSessions, Comp.NumHeats(1), cL)

        ' Common Code to Initialise the column of Draw Name controls
        For cS As Integer = 1 To Comp.NumSessions
            ' Create a new tbox_DrawNumber
            tbox2_DrawNumber(cKey(cS, cH, cL)) = New TextBox
            ' The number box, name box and move button of one line all get the same Name, such as
            ' "2.3.5", so the name alone does not tell which kind of control it is.
            tbox2_DrawNumber(cKey(cS, cH, cL)).Name = cS & "." & cH & "." & cL
            ' 21 wide, the draw-number column ReDisplayDraw leaves left of the name box.
            tbox2_DrawNumber(cKey(cS, cH, cL)).Size = New System.Drawing.Size(21, tbox2_DrawNumber_Height)
            tbox2_DrawNumber(cKey(cS, cH, cL)).Text = ""
            tbox2_DrawNumber(cKey(cS, cH, cL)).TextAlign = HorizontalAlignment.Right
            ' Keeps the default font family and size, changing only the style to bold.
            tbox2_DrawNumber(cKey(cS, cH, cL)).Font = New Font(tbox2_DrawNumber(cKey(cS, cH, cL)).Font.FontFamily, tbox2_DrawNumber(cKey(cS, cH, cL)).Font.Size, FontStyle.Bold)
            ' Set True here but hidden again once added to the panel, so the box starts invisible
            ' until it is positioned and shown elsewhere.
            tbox2_DrawNumber(cKey(cS, cH, cL)).Visible = True
            AddHandler tbox2_DrawNumber(cKey(cS, cH, cL)).MouseDown, AddressOf CommonHandler_tbox_DrawNumber_MouseDown
            ' Add an event handler to perform any Action Code specified for this text box
            AddHandler tbox2_DrawNumber(cKey(cS, cH, cL)).KeyPress, AddressOf CommonHandler_tbox_DrawNumber_KeyPress
            ' Leave fires when focus moves off the box.
            AddHandler tbox2_DrawNumber(cKey(cS, cH, cL)).Leave, AddressOf CommonHandler_tbox_DrawNumber_Leave
            ' Add the new tbox_DrawNumber to FormData Panel
            pnl_FormData.Controls.Add(tbox2_DrawNumber(cKey(cS, cH, cL)))
            ' Set the invisible to begin with
            tbox2_DrawNumber(cKey(cS, cH, cL)).Visible = False


            ' Create a new tbox_DrawName
            tbox2_DrawName(cKey(cS, cH, cL)) = New TextBox
            tbox2_DrawName(cKey(cS, cH, cL)).Name = cS & "." & cH & "." & cL
            tbox2_DrawName(cKey(cS, cH, cL)).Size = New System.Drawing.Size(tbox2_DrawNumber_Width, tbox2_DrawNumber_Height)
            tbox2_DrawName(cKey(cS, cH, cL)).Text = ""
            tbox2_DrawName(cKey(cS, cH, cL)).Visible = True
            ' Add an event handler to perform any Left Mouse Click Code specified for this text box
            AddHandler tbox2_DrawName(cKey(cS, cH, cL)).MouseDown, AddressOf CommonHandler_tbox_DrawName_MouseDown
            ' Add an event handler to perform any Action Code specified for this text box
            AddHandler tbox2_DrawName(cKey(cS, cH, cL)).KeyPress, AddressOf CommonHandler_tbox_DrawName_KeyPress
            ' Add an event handler for the Leave Event
            AddHandler tbox2_DrawName(cKey(cS, cH, cL)).Leave, AddressOf CommonHandler_tbox_DrawName_Leave
            ' Add the new tbox_DrawName to FormData Panel
            pnl_FormData.Controls.Add(tbox2_DrawName(cKey(cS, cH, cL)))
            ' Set the invisible to begin with
            tbox2_DrawName(cKey(cS, cH, cL)).Visible = False


            ' Create a new btn_MoveTPI
            btn2_MoveTPI(cKey(cS, cH, cL)) = New Button
            btn2_MoveTPI(cKey(cS, cH, cL)).Name = cS & "." & cH & "." & cL
            btn2_MoveTPI(cKey(cS, cH, cL)).Text = "M"
            If tpAutoTest Then btn2_MoveTPI(cKey(cS, cH, cL)).Text = "Move" & cS & cH & cL
            btn2_MoveTPI(cKey(cS, cH, cL)).Size = New System.Drawing.Size(btn2_MoveTPI_Width, btn2_MoveTPI_Height)
            btn2_MoveTPI(cKey(cS, cH, cL)).BackColor = Color.LightGray
            ' With TabStop off, the Tab key moves between the text boxes and skips the move
            ' button.
            btn2_MoveTPI(cKey(cS, cH, cL)).TabStop = False
            btn2_MoveTPI(cKey(cS, cH, cL)).Visible = True
            ' Add an event handler for the click event
            AddHandler btn2_MoveTPI(cKey(cS, cH, cL)).Click, AddressOf CommonHandler_btn_MoveLine_Click
            ' Add the new btn_MoveTPI to FormData Panel
            pnl_FormData.Controls.Add(btn2_MoveTPI(cKey(cS, cH, cL)))
            ' Set the invisible to begin with
            btn2_MoveTPI(cKey(cS, cH, cL)).Visible = False
        Next

        ' Mark the line as physically created
        NumCreatedLines(cH) = cL

        DumpControlCoordinates()
    End Sub

    ''' <summary>
    ''' Works in three passes: it classifies the draw data, rebuilds the per-line flags, then resets
    ''' every button to disabled or hidden and switches on only what the mode and state allow.
    ''' </summary>
    Private Sub EnableDisableControls2()
        ' *************************************************
        ' Activate/Deactivate all the 
        '   Buttons
        '   ComboBoxes
        '   TextBoxes
        '   Menus
        ' based on the current routine.
        ' Called whenever the focus control is changed
        ' *************************************************

        Dim NoDrawNumbersExist As Boolean
        Dim DrawNumbersExistBut As Boolean
        Dim NoDrawNamesExist As Boolean
        Dim DrawNamesExistBut As Boolean

        ' Each No/But flag and its two X flags form one three-way state for numbers and for names:
        ' none filled, some filled, or all filled.
        Dim XDrawNumbersExist As Boolean
        Dim XDrawNumbersNotExist As Boolean
        Dim XDrawNamesExist As Boolean
        Dim XDrawNamesNotExist As Boolean

        ' These start by assuming both "none exist" and "all exist", and the scan clears whichever
        ' is disproved. With zero lines both survive as True, and the first branch of each mode
        ' below then wins.
        NoDrawNumbersExist = True
        DrawNamesExistBut = True
        XDrawNumbersExist = False
        XDrawNamesExist = False
        XDrawNumbersNotExist = True
        XDrawNamesNotExist = True

        Dim S As Integer
        Dim hat As Integer
        Dim L As Integer

        ' Control for NoDrawNumbersExist, DrawNumbersExistBut, NoDrawNamesExist, DrawNamesExistBut when either Drawing Seeding Pool Numbers
        If Comp.DrawMode = "Seeding" Then
            ' Seeding classifies only session 1; the other modes scan every session.
            S = 1
        Else
            S = Comp.NumSessions
        End If
        ' The upper bound is evaluated once on entry, so reusing S as the loop counter still runs
        ' to the value chosen above.
        For S = 1 To S
            For hat = 1 To Comp.NumHeats(S)
                For L = 1 To Comp.NumLines(S, hat)
                    Select Case Comp.DrawMode
                        Case Is = "NormalDraw", "Seeding"
                            ' A draw number of 0 counts as no number, and an empty name counts as
                            ' no name.
                            If Comp.DrawNumber(S, hat, L) = 0 Then XDrawNumbersNotExist = False
                            If Comp.DrawNumber(S, hat, L) <> 0 Then NoDrawNumbersExist = False
                            If Comp.DrawName(S, hat, L) = "" Then XDrawNamesNotExist = False
                            If Comp.DrawName(S, hat, L) <> "" Then DrawNamesExistBut = False
                        Case Is = "IMGADraw"
                            If Comp.DrawNumber(S, hat, L) = 0 Then XDrawNumbersNotExist = False
                            If Comp.DrawNumber(S, hat, L) <> 0 Then NoDrawNumbersExist = False
                            If Comp.DrawName(S, hat, L) = "" Then XDrawNamesNotExist = False
                            If Comp.DrawName(S, hat, L) <> "" Then DrawNamesExistBut = False
                    End Select
                Next
            Next
        Next
        ' Example: names "A", "" and "C" clear both DrawNamesExistBut and XDrawNamesNotExist, so
        ' XDrawNamesExist becomes True and the draw counts as partly named.
        If Not (NoDrawNumbersExist Or XDrawNumbersNotExist) Then XDrawNumbersExist = True
        If Not (DrawNamesExistBut Or XDrawNamesNotExist) Then XDrawNamesExist = True

        ' Rebuilt on every call with the largest heat count of any session. A line is flagged by its name
        ' in NormalDraw and Seeding, and by its number in IMGADraw.
        Dim MaxHeats As Integer = 0
        For S = 1 To Comp.NumSessions
            If Comp.NumHeats(S) > MaxHeats Then MaxHeats = Comp.NumHeats(S)
        Next
        ' The array is sized by the largest heat count of any session and Comp.MaxNumLines, and it
        ' is cleared on every call. Unlike the classification above, this pass covers all sessions
        ' even in Seeding.
        ReDim tbox_DrawNumber_ExecuteCode2(Comp.NumSessions, MaxHeats, Comp.MaxNumLines)
        Dim SessionHasData(,) As Boolean
        ReDim SessionHasData(Comp.NumSessions, MaxHeats)
        For S = 1 To Comp.NumSessions
            For hat = 1 To Comp.NumHeats(S)
                For L = 1 To Comp.NumLines(S, hat)
                    Select Case Comp.DrawMode
                        Case Is = "NormalDraw", "Seeding"
                            If Comp.DrawName(S, hat, L) <> "" Then
                                tbox_DrawNumber_ExecuteCode2(S, hat, L) = True
                            End If
                        Case Is = "IMGADraw"
                            If Comp.DrawNumber(S, hat, L) <> 0 Then
                                tbox_DrawNumber_ExecuteCode2(S, hat, L) = True
                            End If
                    End Select
                Next
            Next
        Next

        ' SessionHasData() 
        For S = 1 To Comp.NumSessions
            For hat = 1 To Comp.NumHeats(S)
                For L = 1 To Comp.NumLines(S, hat)
                    ' A heat has data as soon as one of its lines is flagged; Exit For leaves only
                    ' the line loop and moves on to the next heat.
                    If tbox_DrawNumber_ExecuteCode2(S, hat, L) Then
                        SessionHasData(S, hat) = True
                        Exit For
                    End If
                Next
            Next
        Next

        ' Now for some testing
        If tpAutoTest Then
            ' Checks 11 to 13 fire when two of the three states hold at once, and check 14 fires
            ' when none holds. With zero lines, checks 12 and 22 fire because the none and all
            ' flags both stay True.
            If NoDrawNumbersExist And XDrawNumbersExist Then MsgBox("Error in Sub EnableDisableControls2(11)")
            If NoDrawNumbersExist And XDrawNumbersNotExist Then MsgBox("Error in Sub EnableDisableControls2(12)")
            If XDrawNumbersExist And XDrawNumbersNotExist Then MsgBox("Error in Sub EnableDisableControls2(13)")
            If Not NoDrawNumbersExist And Not XDrawNumbersExist And Not XDrawNumbersNotExist Then MsgBox("Error in Sub EnableDisableControls2(14)")

            If DrawNamesExistBut And XDrawNamesExist Then MsgBox("Error in Sub EnableDisableControls2(21)")
            If DrawNamesExistBut And XDrawNamesNotExist Then MsgBox("Error in Sub EnableDisableControls2(22)")
            If XDrawNamesExist And XDrawNamesNotExist Then MsgBox("Error in Sub EnableDisableControls2(23)")
            If Not DrawNamesExistBut And Not XDrawNamesExist And Not XDrawNamesNotExist Then MsgBox("Error in Sub EnableDisableControls2(24)")
        End If

        ' Start by suspending layout on all button controls
        btn_DrawAllSessions.SuspendLayout()
        btn_AnalyseDraw.SuspendLayout()
        btn_DeleteAll.SuspendLayout()
        btn_Rearrange.SuspendLayout()
        btn_AllocateNames.SuspendLayout()
        btn_PrintDraw.SuspendLayout()
        btn_UploadDraw.SuspendLayout()
        ' Each entry's Value is the button stored under its cKey.
        For Each ButtonPair In btn2_MoveHeat
            ButtonPair.Value.SuspendLayout()
        Next
        For Each ButtonPair In btn2_MoveTPI
            ButtonPair.Value.SuspendLayout()
        Next
        ' End by suspending layout on all button controls
        btn_DrawAllSessions.Enabled = False
        ' Everything is disabled or hidden first, so the branches below only ever switch controls
        ' on.
        btn_AnalyseDraw.Enabled = False
        btn_DeleteAll.Enabled = False
        btn_Rearrange.Enabled = False
        btn_AllocateNames.Enabled = False
        btn_PrintDraw.Enabled = False
        btn_UploadDraw.Enabled = False
        For Each ControlPair In btn2_MoveHeat
            ControlPair.Value.Visible = False
        Next
        For Each ControlPair In btn2_MoveTPI
            ControlPair.Value.Visible = False
        Next


        ' Button.Enabled
        Select Case Comp.DrawMode
            ' With no names, only drawing is allowed. Partly named draws add delete and print.
            ' Fully named draws also allow analyse, rearrange and upload.
            Case Is = "NormalDraw"
                If DrawNamesExistBut Then
                    btn_DrawAllSessions.Enabled = True
                ElseIf XDrawNamesExist Then
                    btn_DrawAllSessions.Enabled = True
                    btn_DeleteAll.Enabled = True
                    btn_PrintDraw.Enabled = True
                ElseIf XDrawNamesNotExist Then
                    btn_DrawAllSessions.Enabled = True
                    btn_AnalyseDraw.Enabled = True
                    btn_DeleteAll.Enabled = True
                    btn_Rearrange.Enabled = True
                    btn_PrintDraw.Enabled = True
                    btn_UploadDraw.Enabled = True
                End If
            ' Same as NormalDraw, except that a fully named draw does not enable analyse.
            Case Is = "Seeding"
                If DrawNamesExistBut Then
                    btn_DrawAllSessions.Enabled = True
                ElseIf XDrawNamesExist Then
                    btn_DrawAllSessions.Enabled = True
                    btn_DeleteAll.Enabled = True
                    btn_PrintDraw.Enabled = True
                ElseIf XDrawNamesNotExist Then
                    btn_DrawAllSessions.Enabled = True
                    btn_DeleteAll.Enabled = True
                    btn_Rearrange.Enabled = True
                    btn_PrintDraw.Enabled = True
                    btn_UploadDraw.Enabled = True
                End If
            ' Driven by draw numbers rather than names. Allocate names is enabled only once every
            ' line has a number, while analyse depends on every line having a name.
            Case Is = "IMGADraw"
                If NoDrawNumbersExist Then
                    btn_DrawAllSessions.Enabled = True
                ElseIf XDrawNumbersExist Then
                    btn_DrawAllSessions.Enabled = True
                    btn_DeleteAll.Enabled = True
                    btn_PrintDraw.Enabled = True
                ElseIf XDrawNumbersNotExist Then
                    btn_DrawAllSessions.Enabled = True
                    btn_AllocateNames.Enabled = True
                    btn_DeleteAll.Enabled = True
                    btn_Rearrange.Enabled = True
                    btn_PrintDraw.Enabled = True
                    btn_UploadDraw.Enabled = True
                End If
                If XDrawNamesNotExist Then
                    btn_AnalyseDraw.Enabled = True
                End If
            ' An unrecognised mode leaves all seven main buttons disabled.
            Case Else
        End Select

        ' Button.Visible
        For S = 1 To Comp.NumSessions
            For hat = 1 To Comp.NumHeats(S)
                For L = 1 To Comp.NumLines(S, hat)
                    ' A line's move button is shown only if its flag was set in the rebuild pass
                    ' above.
                    If tbox_DrawNumber_ExecuteCode2(S, hat, L) Then
                        btn2_MoveTPI(cKey(S, hat, L)).Visible = True
                    End If
                Next
            Next
        Next
        ' The heat move buttons are shown only when session 1 has more than one heat; this gate
        ' then applies to every session.
        If Comp.NumHeats(1) > 1 Then
            For S = 1 To Comp.NumSessions
                For hat = 1 To Comp.NumHeats(S)
                    If SessionHasData(S, hat) Then
                        btn2_MoveHeat(cKey(S, hat)).Visible = True
                    End If
                Next
            Next
        End If
        ' Finish by resuming layout on all button controls
        btn_DrawAllSessions.ResumeLayout()
        ' Resumes layout on the same controls that were suspended, in the same order.
        btn_AnalyseDraw.ResumeLayout()
        btn_DeleteAll.ResumeLayout()
        btn_Rearrange.ResumeLayout()
        btn_AllocateNames.ResumeLayout()
        btn_PrintDraw.ResumeLayout()
        btn_UploadDraw.ResumeLayout()
        For Each ButtonPair In btn2_MoveHeat
            ButtonPair.Value.ResumeLayout()
        Next
        For Each ButtonPair In btn2_MoveTPI
            ButtonPair.Value.ResumeLayout()
        Next

    End Sub

    ''' <summary>
    ''' Shows the message, then End stops the whole application at once, so control never returns to
    ''' the caller. The same pattern guards the next four routines.
    ''' </summary>
    Private Sub RecreateDrawFields()
        ' *************************************************
        ' Redraw the Draw Form
        ' To be called if any of the following are changed
        '   Document.NumHeats
        '   Document.NumLines
        ' *************************************************

        MsgBox("Do Not Use RecreateDrawFields")
        End
    End Sub

    Public Sub DeleteExistingDrawFields()
        ' ******************************************
        ' Delete any existing Draw Fields
        ' ******************************************

        MsgBox("Do Not Use DeleteExistingDrawFields")
        End
    End Sub

    Public Sub CreateNewDrawFields()
        ' ******************************************
        ' Create new Draw Fields
        ' ******************************************

        MsgBox("Do Not Use CreateNewDrawFields")
        End
    End Sub

    Private Sub PostProcessDrawBoxes()
        MsgBox("Do Not Use PostProcessDrawBoxes")
        End
    End Sub

    Private Sub RePopulateTPIs()
        MsgBox("Do Not Use RePopulateTPIs")
        End
    End Sub

    Private Sub DumpDrawFieldLocation()
    End Sub

    ''' <summary>
    ''' In auto-test, tests 101, 102, 103 and 106 print through PrintDrawNew; any other test and
    ''' normal use go through PrintDrawOld. Both are passed True.
    ''' </summary>
    Private Sub btn_PrintDraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintDraw.Click

        If tpAutoTest Then
            If tpAutoTestNumber = "101" Or tpAutoTestNumber = "102" Or tpAutoTestNumber = "103" Or tpAutoTestNumber = "106" Then
                PrintDrawNew(True)
            Else
                PrintDrawOld(True)
            End If
        Else
            PrintDrawOld(True)
        End If
        ' Focus goes back to the data panel after printing, so it does not stay on the print
        ' button.
        pnl_FormData.Focus()
    End Sub

End Class
