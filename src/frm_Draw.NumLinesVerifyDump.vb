Imports System.IO
Imports System.Windows.Forms

Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

    Private DrawNumTot As Integer
    Private Weight2times As Integer, Weight3times As Integer, Weight4times As Integer
    Private tbox_Millions_ExecuteCode As Boolean
    Private cbox_ChooseSavedDraw_ExecuteCode2 As Boolean

    Private Sub ProcessUserInputNumLines(ByVal newValue As String)

        '    -------------------------------------------------------------------------
        '    We come her due to:
        '
        '     A) The User has changed the NumLines.
        '
        '     Most likely this will result in:
        '
        '     A1) Some or all of the existing Draw being deleted.
        '
        '     Note: Other event handlers will update .SQL-, .JSON- and .CVS-file data.
        '
        '

        Dim MsgButton As DialogResult = DialogResult.None

        Dim ShowMsg0 As Boolean = False
        Dim ShowMsg1 As Boolean = False
        Dim ShowMsg2 As Boolean = False
        Dim ShowMsg3 As Boolean = False
        Dim ShowMsg4 As Boolean = False
        Dim ShowMsg5 As Boolean = False
        Dim ShowMsg6 As Boolean = False
        Dim ShowMsg7 As Boolean = False
        Dim ShowMsg8 As Boolean = False
        Dim ShowMsg9 As Boolean = False
        Dim ShowMsg10 As Boolean = False

        Dim UpdateOSS As Boolean = False
        Dim UpdateOSS_Msg0 As Boolean = False
        Dim UpdateOSS_Msg1 As Boolean = False
        Dim UpdateOSS_Msg2 As Boolean = False
        Dim UpdateOSS_Msg3 As Boolean = False
        Dim UpdateOSS_Msg = New String(5) {}
        Dim BoxRHdr As String = "Updating the Number of Lines"

        '*********************************************************************************
        ' CRITERIA 1...
        '*********************************************************************************
        If PreFormsClosed(1) Then
            ' When PreFormsClosed(1) is true the whole change is abandoned, and only the focus
            ' reset at the end still runs.
            PreFormsClosedMsg()
            MsgButton = DialogResult.Cancel
        End If

        '*********************************************************************************
        ' CRITERIA 2...
        ' Verify that the User is OK with deleting the current Draw if any...
        '*********************************************************************************
        If MsgButton <> MsgBoxResult.Cancel Then
            ' Confirmation is asked only when a Draw exists. An empty Draw is rebuilt without a
            ' prompt. OK goes on, while Cancel or closing the box aborts.
            If Comp.DrawIsNotEmpty() Then

                Dim BoxRHdr1 As String = "Critical Action"
                Dim Msg1 As String
                Dim Msg2 As String

                Msg1 = "This action is critical and cannot be reverted! Proceed?" & vbCrLf & vbCrLf
                Msg2 = "The current Draw (if any) will be deleted and must be recreated from scratch."
                MsgButton = MessageBox.Show(Msg1 & Msg2, BoxRHdr1, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            End If
        End If

        '*********************************************************************************
        ' CRITERIA 3...   IF there is one ore more Forms open where Draw data will be changed; 
        '                      Make sure to verify with the User...
        '*********************************************************************************
        If MsgButton <> MsgBoxResult.Cancel Then

            ' Index 5 is the last slot of the six-element UpdateOSS_Msg array, which runs from 0
            ' to 5.
            If Comp.FormIsSaved(5) Then UpdateOSS_Msg3 = True : UpdateOSS_Msg(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."

            ' ShowMsg3 is what later allows the open forms to be released.
            If UpdateOSS_Msg3 Then ShowMsg3 = True

            ' Within this method only UpdateOSS_Msg3 can be true, so the dialog appears only when
            ' form 5 is saved.
            If (ShowMsg4 Or ShowMsg6 Or ShowMsg8 Or UpdateOSS_Msg3) Then
                Dim M1 As New frm_SaveConfirm1a(Me.Name, ShowMsg4, ShowMsg6, ShowMsg8, UpdateOSS_Msg3, UpdateOSS_Msg)
                ' A Cancel from this dialog aborts the rebuild just like the warning box does.
                MsgButton = M1.ShowDialog
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here.
                M1.Dispose()
            End If

        End If

        ' MsgButton holds both DialogResult and MsgBoxResult values. Comparing them works because
        ' Cancel is 2 in both enums, so a Cancel from any dialog above stops every later block.
        If MsgButton = MsgBoxResult.Cancel Then

            ' On Cancel the box goes back to the line count still stored in Comp, and the Draw is
            ' left untouched.
            cbox_NumLines.Text = Comp.NumLines(1, 1)

        End If

        ' The heat count is the entrants divided by lines, rounded up. For example, 25 entrants on
        ' 4 lines gives Ceiling(6.25) = 7 heats. newValue must parse as a nonzero whole number, or
        ' CInt raises.
        If MsgButton <> MsgBoxResult.Cancel Then

            ' Execute the User Delete request for all Heats in all Sessions...
            cbox_NumHeats.Text = Math.Ceiling(CDbl(Comp.TotNumTPIs) / CInt(newValue))

            ' Both dictionaries are emptied before the heat counts change, so no Draw or
            ' DrawNumber entry outlives the old layout.
            Comp.ClearDict("Draw")
            Comp.ClearDict("DrawNumber")
            ' Every session gets the same heat count. SaveDefaultMandentoryValues, VerifyData and
            ' CorrectDraw rely on this when they loop to NumHeats(1) for all sessions.
            For i = 1 To Comp.NumSessions
                Comp.NumHeats(i) = cbox_NumHeats.Text
            Next

            ' At this point all Scratches must be deleted.
            ResetNumLines()

            ' The box is read back from the model after ResetNumLines, so it shows what Comp holds
            ' rather than the raw user text.
            cbox_NumLines.Text = Comp.NumLines(1, 1)
            ' ReDisplayDraw runs only after the model is rebuilt. The button caption set next
            ' depends on DrawMode, NumSessions and NumHeats(1), so it must follow the heat update.
            ReDisplayDraw()              ' This subroutine also takes care of:
                                         '    - Set .State to "Draft"
            ConfigureCreateDrawButtonText()

        End If

        '********************************************************************************************
        ' Release any Forms stored in the OpenForms array.
        '********************************************************************************************
        If MsgButton <> MsgBoxResult.Cancel Then
            ' Forms are released only when a message flag was raised, and only after the Draw has
            ' been rebuilt.
            If ShowMsg0 Or ShowMsg1 Or ShowMsg2 Or ShowMsg3 Then
                ReleaseOpenForms1(Me.Name, 1, ShowMsg0, ShowMsg1, ShowMsg2, ShowMsg3, ShowMsg5, ShowMsg7)
                ReleaseOpenForms2(Me.Name, 1, ShowMsg4, ShowMsg6, ShowMsg8, UpdateOSS_Msg3, ShowMsg9, ShowMsg10)
            End If
        End If

        '********************************************************************************************
        ' Update the Online Score Sheets if needed...
        '********************************************************************************************
        If MsgButton <> MsgBoxResult.Cancel Then
            If UpdateOSS Then BringForewardChangesToOSS()
        End If

        ' VerifyData runs before WriteCompFile so the mandatory-data flag and DrawOnlyPrintEmptySS
        ' it sets are written to the file.
        If MsgButton <> MsgBoxResult.Cancel Then
            VerifyData()
            EnableDisableControls2()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpControlCoordinates()
            ApplyLanguage2()
        End If

        ' Focus moves to the panel whether or not the change was cancelled.
        pnl_FormData.Focus()


    End Sub
    Private Sub ProcessUserInputNumHeats_OLD(ByVal newValue As String)

    End Sub
    Private Sub ProcessUserInputNumLines_OLD(ByVal newValue As String)

    End Sub


    ''' <summary>
    ''' Fast mode sets a fixed number of draws to search and locks the millions box, which only
    ''' Extensive mode uses.
    ''' </summary>
    Private Sub rbtn_DrawFast_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_DrawFast.CheckedChanged
        '----------------------------------------------------------------------
        ' There are two ways this event can be triggered:
        '
        '   1. User typed in a value that will cause the LostFocus event to change etc...
        '
        '   2. As a result of the running of the LostFocus handler.
        '
        '----------------------------------------------------------------------

        '*********************************************************************************
        ' CRITERIA FOR NOT PROCESSING THE LOSTFOCUS EVENT
        ' The event gets generated. as a result of:
        '   A1) The text value was changed from the sourceTextbox simply by some other code
        '       executing a new test. The value was NOT changed due to a user action that
        '       won ver be accepted here.
        'OR...
        '   A2) Form initialisation
        '*********************************************************************************
        If rbtn_DrawFast_ExecuteCode = False Then Exit Sub

        ' 1,000 draws are used in the development phase and 100,000 otherwise.
        If spDevelopmentPhase Then
            DrawNumTot = 1000
        Else
            DrawNumTot = 100000
        End If

        ' We want to disable the modification option...
        tbox_Millions.Enabled = False

    End Sub
    Private Sub rbtn_DrawBestKnown_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_DrawBestKnown.CheckedChanged
        '----------------------------------------------------------------------
        ' There are two ways this event can be triggered:
        '
        '   1. User typed in a value that will cause the LostFocus event to change etc...
        '
        '   2. As a result of the running of the LostFocus handler.
        '
        '----------------------------------------------------------------------

        '*********************************************************************************
        ' CRITERIA FOR NOT PROCESSING THE LOSTFOCUS EVENT
        ' The event gets generated. as a result of:
        '   A1) The text value was changed from the sourceTextbox simply by some other code
        '       executing a new test. The value was NOT changed due to a user action that
        '       won ver be accepted here.
        '   AND...
        ' The event gets generated because of either form initialisation or because some other
        ' code has changed the value of a radio button. This does NOT come about as a result of a
        ' user action and will never trigger a change here.
        '*********************************************************************************
        If rbtn_DrawBestKnown_ExecuteCode = False Then Exit Sub

        tbox_Millions.Enabled = False

    End Sub
    Private Sub rbtn_DrawExtensive_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_DrawExtensive.CheckedChanged
        '----------------------------------------------------------------------
        ' There are two ways this event can be triggered:
        '
        '   1. User typed in a value that will cause the LostFocus event to change etc...
        '
        '   2. As a result of the running of the LostFocus handler.
        '
        '----------------------------------------------------------------------


        '*********************************************************************************
        ' CRITERIA FOR NOT PROCESSING THE LOSTFOCUS EVENT
        ' The event gets generated. as a result of:
        '   A1) The text value was changed from the sourceTextbox simply by some other code
        '       executing a new test. The value was NOT changed due to a user action that
        '       won ver be accepted here.
        '   AND...
        ' The event gets generated because of either form initialisation or because some other
        ' code has changed the value of a radio button. This does NOT come about as a result of a
        ' user action and will never trigger a change here.
        '*********************************************************************************
        If rbtn_DrawExtensive_ExecuteCode = False Then Exit Sub

        tbox_Millions.Enabled = True

        ' An empty box defaults to 1 million. For example, 3 gives DrawNumTot = 3,000,000.
        If tbox_Millions.Text = "" Then tbox_Millions.Text = 1
        DrawNumTot = GPC_StrToInt(tbox_Millions.Text) * 1000000

    End Sub
    Private Sub tbox_Millions_TextChanged(sender As Object, e As EventArgs) Handles tbox_Millions.TextChanged
        '----------------------------------------------------------------------
        ' There are two ways this event can be triggered:
        '
        '   1. User typed in a value that will cause the LostFocus event to change etc...
        '
        '   2. As a result of the running of the LostFocus handler.
        '
        '----------------------------------------------------------------------


        '*********************************************************************************
        ' CRITERIA FOR NOT PROCESSING THE LOSTFOCUS EVENT
        ' The event gets generated. as a result of:
        '   A1) The text value was changed from the sourceTextbox simply by some other code
        '       executing a new test. The value was NOT changed due to a user action that
        '       won ver be accepted here.
        '*********************************************************************************
        If tbox_Millions_ExecuteCode = False Then Exit Sub

        ' Setting Text here raises TextChanged again. The nested call sees "1" or "2000", passes
        ' both checks and returns, so this does not recurse further.
        If tbox_Millions.Text = "" Then tbox_Millions.Text = 1

        ' The cap keeps the product at most 2,000 × 1,000,000 = 2,000,000,000, which is below
        ' Integer.MaxValue (2,147,483,647).
        If CInt(Text2Double(tbox_Millions.Text)) > 2000 Then
            tbox_Millions.Text = 2000
        End If

        DrawNumTot = Text2Double(tbox_Millions.Text) * 1000000

    End Sub
    ''' <summary>
    ''' Same logic as tbox_Millions_TextChanged. Any change to the default or the cap must be made
    ''' in both.
    ''' </summary>
    Public Sub CommonHandler_tbox_Millions_TextChanged(Sender As Object, e As EventArgs)
        '----------------------------------------------------------------------
        ' There are two ways this event can be triggered:
        '
        '   1. User typed in a value that will cause the LostFocus event to change etc...
        '
        '   2. As a result of the running of the LostFocus handler.
        '
        '----------------------------------------------------------------------


        '*********************************************************************************
        ' CRITERIA FOR NOT PROCESSING THE LOSTFOCUS EVENT
        ' The event gets generated. as a result of:
        '   A1) The text value was changed from the sourceTextbox simply by some other code
        '       executing a new test. The value was NOT changed due to a user action that
        '       won ver be accepted here.
        '*********************************************************************************
        If tbox_Millions_ExecuteCode = False Then Exit Sub

        If tbox_Millions.Text = "" Then tbox_Millions.Text = 1

        If CInt(Text2Double(tbox_Millions.Text)) > 2000 Then
            tbox_Millions.Text = 2000
        End If

        DrawNumTot = Text2Double(tbox_Millions.Text) * 1000000

    End Sub
    ''' <summary>
    ''' The combo text is converted implicitly to the weight's type on assignment.
    ''' </summary>
    Private Sub cbox_2times_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbox_2times.SelectedIndexChanged
        Weight2times = cbox_2times.Text
    End Sub
    Private Sub cbox_3times_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbox_3times.SelectedIndexChanged
        Weight3times = cbox_3times.Text
    End Sub

    Private Sub cbox_4times_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbox_4times.SelectedIndexChanged
        Weight4times = cbox_4times.Text
    End Sub

    ''' <summary>
    ''' Clears only the "2" execute flags. The first-level ExecuteCode flags are left as they are.
    ''' </summary>
    Private Sub ResetAllExecute2()

        rbtn_DrawModeNormalDraw_ExecuteCode2 = False
        rbtn_DrawModeSeeding_ExecuteCode2 = False
        rbtn_DrawModeIMGADraw_ExecuteCode2 = False

        rbtn_NumHeats_ExecuteCode2 = False
        rbtn_NumLines_ExecuteCode2 = False
        cbox_ChooseSavedDraw_ExecuteCode2 = False

    End Sub
    ''' <summary>
    ''' Copies the displayed names, and numbers in IMGADraw mode, from the textboxes into Comp.Draw,
    ''' then verifies and saves.
    ''' </summary>
    Private Sub SaveDefaultMandentoryValues()

        ' The Draw on Form 5 Must have a DrawNumber if info has been input in to tbox2_DrawNumber()...
        If Comp.DrawMode = "IMGADraw" Then Comp.IMGADrawPartsDone = lcIMGADrawPartsDone

        For lcSession = Comp.FirstSession() To Comp.LastSession()
            ' Heats are taken from session 1 for every session, which matches the equal heat
            ' counts set when the lines change.
            For lcHeat = 1 To Comp.NumHeats(1)
                For lcLine = 1 To Comp.NumLines(lcSession, lcHeat)
                    Select Case Comp.DrawMode
                        Case "NormalDraw"
                            Comp.Draw(lcSession, lcHeat, lcLine) = Comp.UnitIdFromUnitName(tbox2_DrawName(cKey(lcSession, lcHeat, lcLine)).Text)

                        ' In Seeding mode only session 1 is stored. Later sessions are set to
                        ' Nothing.
                        Case "Seeding"
                            ' For seeding the Draw is always available for Session = 1...
                            If lcSession = 1 Then
                                Comp.Draw(lcSession, lcHeat, lcLine) = Comp.UnitIdFromUnitName(tbox2_DrawName(cKey(lcSession, lcHeat, lcLine)).Text)
                            Else
                                Comp.Draw(lcSession, lcHeat, lcLine) = Nothing
                            End If

                        Case "IMGADraw"
                            Comp.DrawNumber(lcSession, lcHeat, lcLine) = tbox2_DrawNumber(cKey(lcSession, lcHeat, lcLine)).Text
                            Comp.Draw(lcSession, lcHeat, lcLine) = Comp.UnitIdFromUnitName(tbox2_DrawName(cKey(lcSession, lcHeat, lcLine)).Text)

                        ' An unknown mode is reported inside the loop, so the box shows once for
                        ' every line.
                        Case Else
                            MsgBox("Invalied lcDrawMode value: " & Comp.DrawMode)

                    End Select
                Next
            Next
        Next

        ' VerifyData runs before the file is written, and FormIsSaved(4) is set only after
        ' WriteCompFile returns.
        VerifyData()
        WriteCompFile(sp_CompFileName)
        Comp.FormIsSaved(4) = True

    End Sub
    ''' <summary>
    ''' Marks form 4 as complete only if every line has a name, and in IMGADraw mode a number too.
    ''' An incomplete Draw switches to printing empty score sheets.
    ''' </summary>
    Private Sub VerifyData()

        Dim InputIsOk As Boolean = True

        Dim d_session As Integer
        Dim d_heat As Integer
        Dim lcLastSession As Integer

        lcLastSession = Comp.LastSession()
        ' Seeding checks only session 1, because only session 1 is stored for that mode.
        If Comp.DrawMode = "Seeding" Then lcLastSession = 1

        For d_session = 1 To lcLastSession
            For d_heat = 1 To Comp.NumHeats(1)
                For d_line = 1 To Comp.NumLines(d_session, d_heat)
                    ' Draw Number...
                    If Comp.DrawMode = "IMGADraw" Then
                        If tbox2_DrawNumber(cKey(d_session, d_heat, d_line)).Text = "" Then
                            InputIsOk = False
                            ' Exit For leaves only the line loop. The checks after the heat and
                            ' session loops carry the failure out of the outer loops.
                            Exit For
                        End If
                    End If

                    ' Draw Name...
                    If tbox2_DrawName(cKey(d_session, d_heat, d_line)).Text = "" Then
                        InputIsOk = False
                        Exit For
                    End If

                Next
                If InputIsOk = False Then Exit For
            Next
            If InputIsOk = False Then Exit For
        Next

        If InputIsOk Then
            Comp.FormHasMandentoryData(1, 4) = True
        Else
            Comp.FormHasMandentoryData(1, 4) = False
        End If

        ' Set the control variable...
        If InputIsOk = False Then
            Comp.DrawOnlyPrintEmptySS = True
        Else
            Comp.DrawOnlyPrintEmptySS = False
        End If

    End Sub
    Private Sub BringForewardChangesToOSS()

    End Sub
    ''' <summary>
    ''' Runs only in automated tests and never while form 4 is loading. The file is overwritten on
    ''' each call.
    ''' </summary>
    Private Sub DumpControlCoordinates()

        If tpAutoTest = False Then Exit Sub
        If sp_FormIsLoading(4) = True Then Exit Sub

        Using sw As StreamWriter = New StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormDraw.txt")
            For d_session = 1 To Comp.NumSessions
                For d_heat = 1 To Comp.NumHeats(d_session)
                    For d_line = 1 To Comp.NumLines(d_session, d_heat)
                        ' A line whose textbox lookup or conversion fails is skipped, and the rest
                        ' of the dump goes on.
                        Try

                            ' This is the centre of the textbox in client coordinates. For
                            ' example, a 120×20 box gives (60, 10) before conversion to screen
                            ' coordinates.
                            Dim location As Point = New Point(CInt(tbox2_DrawName(cKey(d_session, d_heat, d_line)).Width / 2), CInt(tbox2_DrawName(cKey(d_session, d_heat, d_line)).Height / 2))
                            Dim screenLocation As Point = tbox2_DrawName(cKey(d_session, d_heat, d_line)).PointToScreen(location)

                            Dim screenX As Integer = screenLocation.X
                            Dim screenY As Integer = tbox2_DrawName(cKey(d_session, d_heat, d_line)).PointToScreen(location).Y

                            Dim str1 As String

                            str1 = "tbox_DrawName(" & d_session & "_" & d_heat & "_" & d_line & ")".PadRight(70, " ")
                            ' Left cuts the name field at 70 characters and the x value field at
                            ' column 80.
                            str1 = Microsoft.VisualBasic.Left(str1, 70) & CStr(screenX).PadRight(10, " ")
                            str1 = Microsoft.VisualBasic.Left(str1, 80) & screenY
                            sw.WriteLine(str1)


                        Catch ex As Exception

                        End Try
                    Next
                Next
            Next

        End Using

    End Sub
    ''' <summary>
    ''' An unknown ActionType shows a message and returns without writing the file or the JSON.
    ''' </summary>
    Private Sub DumpSnapShotFormInfo(ByVal ActionType As String)

        '-------------------------------------------------------------------------------------------
        ' ActionType: 
        '
        '   UpdateTPI       : In this case we call this routine BEFORE the Heat has been Deleted.
        '                     But is then the empty Form 5 the current Form since Draw-Data is 
        '                     initiated for ALL current Teams.
        '-------------------------------------------------------------------------------------------

        If tpAutoTest = False Then Exit Sub

        Dim lcSession As Integer
        Dim lcHeat As Integer

        Dim lcDrawType As String

        Dim DataPoints As String

        Dim temp_DrawInfo As String
        Dim temp_LineInfo As String
        Dim outputstring As String = ""

        Dim swA As StreamWriter

        Select Case ActionType
            Case "ChooseDraw"
                outputstring = "A previously saved Draw was selected."
            Case "MoveLine"
                outputstring = "A Line was Moved."
            Case "MoveHeat"
                outputstring = "A Heat was Moved."
            Case "DeleteAll"
                outputstring = "All TPIs where Deleted."
            Case "CreateNewDraw"
                outputstring = "A New Draw was Created."
            Case "UpdateDrawNumber"
                outputstring = "A DrawNumber was Updated."
            Case "UpdateTPI"
                outputstring = "A DrawName was Updated."
            Case "AddNameToNumber"
                outputstring = "Name(s) where added to Draw Number(s)."
            Case Else
                MsgBox("Internal error in DumpSnapShotFormInfo. ActionType = " & ActionType)
                Exit Sub
        End Select

        swA = New StreamWriter(NextFileName("SnapShotDump 4DrawForm TypeC", ActionType, 1))

        Using swA

            swA.WriteLine("This file containes a snapshot of the Data currently Displayed on the Draw Form.")
            swA.WriteLine()
            swA.WriteLine("The User Action that triggered this dump was: " & outputstring)
            swA.WriteLine()
            swA.WriteLine("DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA")
            swA.WriteLine()

            swA.WriteLine("Currrently selected Draw = " & cbox_SavedDraws.Text)
            swA.WriteLine()

            swA.WriteLine("Number of Heats = " & cbox_NumHeats.Text)
            swA.WriteLine("Number of Lines = " & cbox_NumLines.Text)
            swA.WriteLine()

            ' If no mode button is checked, lcDrawType stays Nothing and prints as empty.
            If rbtn_DrawModeNormalDraw.Checked Then lcDrawType = "Normal Draw"
            If rbtn_DrawModeSeeding.Checked Then lcDrawType = "Seeding"
            If rbtn_DrawModeIMGADraw.Checked Then lcDrawType = "IMGA Draw"

            swA.WriteLine("Draw Mode used =    " & lcDrawType)
            swA.WriteLine()

            If Comp.Type = "Ind" Then
                ' Replacing the type words with TPI_ labels gives the same wording for individual,
                ' pair and team competitions.
                temp_DrawInfo = Replace(tbox_DrawInfo.Text, "Riders", "TPI_Rs")
            End If

            If Comp.Type = "Pair" Then
                temp_DrawInfo = Replace(tbox_DrawInfo.Text, "Pairs", "TPI_Ps")
            End If

            If Comp.Type = "Team" Then
                temp_DrawInfo = Replace(tbox_DrawInfo.Text, "Teams", "TPI_Ts")
            End If

            swA.WriteLine("Summary info: " & temp_DrawInfo)

            For lcSession = 1 To Comp.NumSessions
                swA.WriteLine()
                swA.WriteLine("Session " & lcSession)

                For lcHeat = 1 To Comp.NumHeats(1)

                    swA.WriteLine("  Heat " & lcHeat)

                    For lcLine = 1 To Comp.NumLines(lcSession, lcHeat)

                        DataPoints = "    (" & lcSession & lcHeat & lcLine & ") - "

                        If Comp.DrawMode = "IMGADraw" Then
                            ' Single-character draw numbers get a leading space so that, for
                            ' example, "< 7>" lines up with "<12>".
                            If Len(tbox2_DrawNumber(cKey(lcSession, lcHeat, lcLine)).Text) = 1 Then
                                temp_LineInfo = " "
                            Else
                                temp_LineInfo = ""
                            End If

                            DataPoints = DataPoints & "<" & temp_LineInfo & tbox2_DrawNumber(cKey(lcSession, lcHeat, lcLine)).Text & "> "

                        End If

                        If Comp.Type = "Ind" Then
                            DataPoints = DataPoints & Replace(tbox2_DrawName(cKey(lcSession, lcHeat, lcLine)).Text, "Rider", "TPI_R")
                        End If

                        If Comp.Type = "Pair" Then
                            DataPoints = DataPoints & Replace(tbox2_DrawName(cKey(lcSession, lcHeat, lcLine)).Text, "Pair", "TPI_P")
                        End If

                        If Comp.Type = "Team" Then
                            DataPoints = DataPoints & Replace(tbox2_DrawName(cKey(lcSession, lcHeat, lcLine)).Text, "Team", "TPI_T")
                        End If

                        swA.WriteLine(DataPoints)

                    Next

                Next
            Next

        End Using

        ' CreateJSON is called after the snapshot file has been closed.
        Call CreateJSON()

    End Sub
    Private Sub DumpNewUserInputControlInfoDraw(ByVal BeforeAfter As String)

        '******************************************************************************************************
        ' PURPOSE: To dump UserInputControl Info in order to compare the input values to the output...
        '******************************************************************************************************
        If tpAutoTest = False Then Exit Sub
        ' Runs only for automated tests 912 and 913. Each file is named by its BeforeAfter prefix
        ' and the control name, and is overwritten each time.
        If tpAutoTestNumber <> "912" And tpAutoTestNumber <> "913" Then Exit Sub

        Dim UI_Name As String

        Dim sw0 As StreamWriter
        Dim sw1 As StreamWriter
        Dim sw2 As StreamWriter
        Dim sw5 As StreamWriter
        Dim sw6 As StreamWriter
        Dim sw8 As StreamWriter
        Dim sw9 As StreamWriter
        Dim sw10 As StreamWriter

        UI_Name = "btn_DrawAllSessions"

        sw0 = New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & UI_Name & ".txt")
        Using sw0
            If (Comp.DrawMode = "NormalDraw" Or Comp.DrawMode = "Seeding") Then
                ' Only the array is checked for Nothing. The entry at cKey(1, 1, 1) must exist.
                If Not tbox2_DrawName Is Nothing Then
                    sw0.Write("tbox_DrawName.Text = " & tbox2_DrawName(cKey(1, 1, 1)).Text)
                End If
            Else
                If Comp.DrawMode = "IMGADraw" Then
                    If Not tbox2_DrawNumber Is Nothing Then
                        sw0.Write("tbox_DrawNumber.Text = " & tbox2_DrawNumber(cKey(1, 1, 1)).Text)
                    End If
                End If
            End If
        End Using

        UI_Name = "btn_DeleteAll"

        sw1 = New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & UI_Name & ".txt")
        Using sw1
            If (Comp.DrawMode = "NormalDraw" Or Comp.DrawMode = "Seeding") Then
                If Not tbox2_DrawName Is Nothing Then
                    sw1.Write("tbox_DrawName.Text = " & tbox2_DrawName(cKey(1, 1, 1)).Text)
                End If
            Else
                If Comp.DrawMode = "IMGADraw" Then
                    If Not tbox2_DrawNumber Is Nothing Then
                        sw1.Write("tbox_DrawNumber.Text = " & tbox2_DrawNumber(cKey(1, 1, 1)).Text)
                    End If
                End If
            End If
        End Using

        UI_Name = "btn_AllocateNames"

        sw2 = New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & UI_Name & ".txt")
        Using sw2
            If Not tbox2_DrawName Is Nothing Then
                sw2.Write("tbox_DrawName.Text = " & tbox2_DrawName(cKey(1, 1, 1)).Text)
            End If
        End Using

        UI_Name = "rbtn_DrawFast"

        sw5 = New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & UI_Name & ".txt")
        Using sw5
            If rbtn_DrawFast.Checked = True Then
                sw5.Write(UI_Name & " = TRUE")
            Else
                sw5.Write(UI_Name & " = FALSE")
            End If
        End Using

        UI_Name = "rbtn_DrawExtensive"

        sw6 = New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & UI_Name & ".txt")
        Using sw6
            If rbtn_DrawExtensive.Checked = True Then
                sw6.Write(UI_Name & " = TRUE")
            Else
                sw6.Write(UI_Name & " = FALSE")
            End If
        End Using

        UI_Name = "rbtn_DrawModeNormalDraw"

        sw8 = New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & UI_Name & ".txt")
        Using sw8
            If rbtn_DrawModeNormalDraw.Checked = True Then
                sw8.Write(UI_Name & " = TRUE")
            Else
                sw8.Write(UI_Name & " = FALSE")
            End If
        End Using

        UI_Name = "rbtn_DrawModeSeeding"

        sw9 = New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & UI_Name & ".txt")
        Using sw9
            If rbtn_DrawModeSeeding.Checked = True Then
                sw9.Write(UI_Name & " = TRUE")
            Else
                sw9.Write(UI_Name & " = FALSE")
            End If
        End Using

        UI_Name = "rbtn_DrawModeIMGADraw"

        sw10 = New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & UI_Name & ".txt")
        Using sw10
            If rbtn_DrawModeIMGADraw.Checked = True Then
                sw10.Write(UI_Name & " = TRUE")
            Else
                sw10.Write(UI_Name & " = FALSE")
            End If
        End Using


    End Sub
    Private Sub ConfigureCreateDrawButtonText()

        ' Seeding, a single session or a single heat gives the "Mix" caption. Otherwise a full
        ' draw search is offered.
        If Comp.DrawMode = "Seeding" Or
                Comp.NumSessions = 1 Or
                Comp.NumHeats(1) = 1 Then
            btn_DrawAllSessions.Text = "Mix the Heat(s)"
        Else
            btn_DrawAllSessions.Text = "Select a High Quality Draw"
        End If

    End Sub
    ''' <summary>
    ''' Returns False and shows why when the line counts per heat across all sessions differ by more
    ''' than one. For example, heats of 4 and 5 lines pass, while 3 and 5 fail. Only the spread is
    ''' tested, not where the larger heats sit.
    ''' </summary>
    Private Function CorrectDraw(ByVal MsgType As String) As Boolean

        Dim FoundDraw As Boolean = True
        Dim maxNumLines As Integer = 0
        ' 9999 starts above any real line count, so the first heat always sets the minimum.
        Dim minNumLines As Integer = 9999
        Dim Msg As String
        Dim MsgH As String
        Dim Msg1 As String
        Dim Msg2 As String
        Dim Msg3 As String

        For lcSession = 1 To Comp.NumSessions
            For lcHeat = 1 To Comp.NumHeats(1)
                If maxNumLines < Comp.NumLines(lcSession, lcHeat) Then maxNumLines = Comp.NumLines(lcSession, lcHeat)
                If minNumLines > Comp.NumLines(lcSession, lcHeat) Then minNumLines = Comp.NumLines(lcSession, lcHeat)
            Next
        Next

        If Not (maxNumLines = minNumLines Or maxNumLines = minNumLines + 1) Then
            FoundDraw = False
        End If

        If Not FoundDraw Then
            MsgH = "The Draw is invalied"
            Msg = ""

            If MsgType = "Analyse" Then
                Msg = "This Draw can not be Analysed." & vbCrLf & vbCrLf
            ElseIf MsgType = "Save" Then
                Msg = "This Draw can not be Saved." & vbCrLf & vbCrLf
            ElseIf MsgType = "Upload" Then
                Msg = "This Draw can not be Uploaded." & vbCrLf & vbCrLf
            Else
                ' An unknown MsgType still shows the rule box, without a lead sentence, and still
                ' returns False.
                MsgBox("Invalied MsgType!")
            End If
            Msg1 = "The Draw must adapt to the following..." & vbCrLf & vbCrLf
            Msg2 = "No heats can have more than one line more than any of the other heats." & vbCrLf & vbCrLf
            Msg3 = "The heats with one line more than some of the others must all be located at the start of the sessions."
            MessageBox.Show(Msg & Msg1 & Msg2 & Msg3, MsgH, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
        Return FoundDraw

    End Function
    Private Sub InitializeDrawClassVariabels()
    End Sub
    Private Sub Prosess1Heat()

    End Sub
    Private Sub Draw1Session()

    End Sub

End Class
