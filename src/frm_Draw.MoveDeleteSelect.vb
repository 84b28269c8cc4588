' Handles the draw editing actions of frm_Draw: moving one line, moving a whole heat to another
' heat slot, deleting the entire draw, starting a new draw, and writing a test JSON dump. Each
' button handler follows the same gated chain driven by one DialogResult. It checks
' PreFormsClosed, asks the user through a dialog, and shows frm_SaveConfirm1a when
' Comp.FormIsSaved(5) is set. It then changes Comp, redisplays, releases open forms, verifies,
' refreshes controls and writes the comp file. Any stage that yields Cancel skips every later
' stage except returning focus to pnl_FormData. The move helpers copy one session's data into
' local buffers, rearrange them and write them back into Comp.Draw, Comp.DrawNumber and
' Comp.NumLines.
Imports System.IO

Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True only while ProcessUserInputSelectDraw copies a loaded draw into Comp, and reset
    ''' right after that copy loop, before validation and redisplay.
    ''' </summary>
    Private AddingSavedDrawToScreen As Boolean
    Private Partisipant As Integer

    Private Sub CreateJSON()
        If tpAutoTest = False Then Exit Sub

        Dim Q As String
        Dim C As String
        Dim H As Integer
        Dim L As String
        Dim Knockout As Boolean
        Dim Sess As Integer
        Dim R As String
        Dim St As String
        Dim ABC As Integer

        ' Q holds one double-quote character (a doubled quote inside a VB literal) and C a comma;
        ' both are used to build each key/value line.
        Q = """"
        C = ","

        Using wFile As StreamWriter = New StreamWriter("D:\Testing\Temp\JSON2\draw2.json")
            wFile.WriteLine("{")
            For Sess = 1 To Comp.NumSessions
                R = Comp.SessionDesc(Sess, False, False)
                wFile.WriteLine(Q & "S" & Sess & Q & " : " & Q & R & Q & C)
                For H = 1 To Comp.NumHeats(Sess)
                    L = Comp.HeatDesc(Sess, H, Comp.NumHeats(Sess), True, False, True, False)
                    wFile.WriteLine(Q & "H" & Sess & H & Q & " : " & Q & L & Q & C)
                    For ABC = 1 To Comp.NumLines(Sess, H)
                        ' Knockout is True only for the final line entry of the last heat of the
                        ' last session. That entry is written without a trailing comma so the
                        ' closing brace follows it; every session and heat entry keeps its comma.
                        If Sess = Comp.NumSessions And H = Comp.NumHeats(Sess) And ABC = Comp.NumLines(Sess, H) Then
                            Knockout = True
                        Else
                            Knockout = False
                        End If
                        St = Q & "T" & Sess & H & ABC & Q & " : " & Q & Comp.DrawName(Sess, H, ABC) & Q
                        If Knockout = False Then St = St & C
                        wFile.WriteLine(St)
                    Next ABC
                Next H
            Next Sess
            wFile.WriteLine("}")
        End Using
    End Sub


    Private Function AllDrawFieldsNonEmpty() As Boolean


        AllDrawFieldsNonEmpty = True

    End Function

    Public Sub BringForewardChangesFromTPI()
        MsgBox("Do not use")
    End Sub


    ''' <summary>
    ''' Moves the draw entry at heat cH, line cL of session cS to the heat and line held in
    ''' tmp_SelectedValues(1) and (2), shifting the other entries so no gap remains. It works on
    ''' local copies sized by the heat count of session 1 and writes them back at the end.
    ''' Comp.DrawNumber is read and written only in IMGADraw mode.
    ''' </summary>
    Private Sub MoveLine(ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer,
                         ByVal tmp_SelectedValues() As Integer)

        Dim ABC As Integer
        Dim L As Integer
        Dim DrawKO As Boolean
        Dim tmpH As Integer
        Dim tmpL As Integer
        Dim cH3 As Integer
        Dim tmpL3 As Integer
        Dim H As Integer
        Dim S As Integer
        Dim MinKOLocation() As Integer
        Dim NumKOHeatlines() As Integer
        Dim Draw As String(,)
        Dim DrawNumber As String(,)
        Dim H0 As Integer
        Dim H1 As Integer
        Dim cVal As String
        Dim cValNum As String

        DrawKO = False

        tmpH = cH
        tmpL = cL

        ' The click handler passes this array to frm_DrawNewLine before calling here; index 1 is
        ' used as the target heat and index 2 as the target line.
        cH3 = tmp_SelectedValues(1)
        tmpL3 = tmp_SelectedValues(2)

        ReDim MinKOLocation(Comp.NumHeats(1))
        ReDim NumKOHeatlines(Comp.NumHeats(1))
        ' One column beyond MaxNumLines is reserved because the insertion loop writes one slot
        ' past the last line of the target heat.
        ReDim Draw(Comp.NumHeats(1), Comp.MaxNumLines + 1)
        ReDim DrawNumber(Comp.NumHeats(1), Comp.MaxNumLines + 1)

        ' DrawKO is True when the line stays inside its own heat; the removal and insertion then
        ' balance, and the heat's line count is left unchanged.
        If tmpH = cH3 Then
            DrawKO = True
        End If

        ' H0 numbers lines across all heats of the session in order, and H1 is the heat whose
        ' total is still open. MinKOLocation(H) records the running number of a heat's first line,
        ' and a heat's total is found when the next heat starts.
        H0 = 0
        H1 = 1

        For H = 1 To Comp.NumHeats(1)
            For L = 1 To Comp.NumLines(cS, H)
                If Comp.DrawMode = "IMGADraw" Then
                    DrawNumber(H, L) = Comp.DrawNumber(cS, H, L)
                End If
                Draw(H, L) = Comp.Draw(cS, H, L)
                H0 = H0 + 1
                If L = 1 Then
                    MinKOLocation(H) = H0
                End If
                ' Example: heat 1 holds 3 lines (running numbers 1 to 3) and heat 2 starts at 4,
                ' so on reaching heat 2 NumKOHeatlines(1) = 4 - 1 = 3.
                If H > H1 Then
                    NumKOHeatlines(H1) = H0 - MinKOLocation(H1)
                    H1 = H
                End If
                ' Keeps the moving entry before any shifting overwrites its slot.
                If H = cH And L = cL Then
                    If Comp.DrawMode = "IMGADraw" Then
                        cVal = DrawNumber(H, L)
                    End If
                    cValNum = Draw(H, L)
                End If
            Next L
        Next H
        ' The last heat has no following heat to close it, so its total is taken here. H0 is the
        ' number of its last line, hence the + 1: with heat 2 at numbers 4 and 5, the count is 5 +
        ' 1 - 4 = 2.
        NumKOHeatlines(H1) = H0 + 1 - MinKOLocation(H1)

        For H = 1 To Comp.NumHeats(1)

            ' Removal: every entry after the source line moves up one slot and the heat's last
            ' slot is blanked, so A, B, C with cL = 2 becomes A, C, "". For a move between heats,
            ' the source heat's line count drops by one.
            If H = tmpH Then
                For ABC = tmpL To NumKOHeatlines(H) - 1
                    If Comp.DrawMode = "IMGADraw" Then
                        DrawNumber(H, ABC) = DrawNumber(H, ABC + 1)
                    End If
                    Draw(H, ABC) = Draw(H, ABC + 1)
                Next ABC
                If Comp.DrawMode = "IMGADraw" Then
                    DrawNumber(H, NumKOHeatlines(H)) = ""
                End If
                Draw(H, NumKOHeatlines(H)) = ""
                If Not DrawKO Then
                    Comp.NumLines(cS, tmpH) = Comp.NumLines(cS, tmpH) - 1
                End If
            End If

            If H = cH3 Then
                For ABC = NumKOHeatlines(H) To tmpL3 Step -1
                    If Comp.DrawMode = "IMGADraw" Then
                        DrawNumber(H, ABC + 1) = DrawNumber(H, ABC)
                    End If
                    Draw(H, ABC + 1) = Draw(H, ABC)
                Next ABC
                If Comp.DrawMode = "IMGADraw" Then
                    DrawNumber(H, tmpL3) = cVal
                End If
                Draw(H, tmpL3) = cValNum
                If Not DrawKO Then
                    Comp.NumLines(cS, cH3) = Comp.NumLines(cS, cH3) + 1
                End If
            End If
        Next H


        ' MaxNumLines is rebuilt from zero over every session after the counts change; the heat
        ' loop uses the heat count of session 1 for all sessions.
        Comp.MaxNumLines = 0

        For S = 1 To Comp.NumSessions
            For H = 1 To Comp.NumHeats(1)
                If Comp.MaxNumLines < Comp.NumLines(S, H) Then Comp.MaxNumLines = Comp.NumLines(S, H)
            Next H
        Next S

        For H = 1 To Comp.NumHeats(1)
            For L = 1 To Comp.NumLines(cS, H)
                If Comp.DrawMode = "IMGADraw" Then
                    Comp.DrawNumber(cS, H, L) = DrawNumber(H, L)
                End If
                Comp.Draw(cS, H, L) = Draw(H, L)
            Next L
        Next H

    End Sub

    Private Function MoveLine_OLD(ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer) As DialogResult

    End Function

    Private Sub CommonHandler_btn_MoveLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim SplitArray() As String
        Dim H As Integer
        Dim L As Integer
        Dim I As Integer
        Dim sGN1 As String
        Dim sGN3 As String
        Dim oFSO As Boolean
        Dim ThreadsRunning As Boolean
        Dim MustRestartOSS0 As Boolean
        Dim MustRestartOSS1 As Boolean
        Dim cS As Integer
        Dim cS2 As Boolean
        Dim cS2Changes As Boolean
        Dim FileClosePrompt As Boolean
        Dim cS3 As Boolean
        Dim cS3Changes As Boolean
        Dim cS4 As Boolean
        Dim cS4Changes As Boolean
        Dim DMsgHideals As Boolean
        Dim MSG() As String
        Dim Result As DialogResult
        Dim tmp_SelectedValues() As Integer
        Dim frmX As BralaRa.frm_DrawNewLine
        Dim tmp_Max As Integer
        Dim tmp_Max_Num_Heats() As Integer
        Dim SaveForm As BralaRa.frm_SaveConfirm1a


        sGN1 = CType(sender, Button).Name
        SplitArray = sGN1.Split(New Char() {"."c})
        cS = CInt(SplitArray(0))
        H = CInt(SplitArray(1))
        L = CInt(SplitArray(2))

        ' All flags start False. Of FileClosePrompt and the cS2 to cS4 group, only cS4 and
        ' cS4Changes can be set in this handler, so the save confirmation and the release calls
        ' depend solely on Comp.FormIsSaved(5).
        Result = DialogResult.None
        oFSO = False
        ThreadsRunning = False
        MustRestartOSS0 = False
        MustRestartOSS1 = False
        cS2 = False
        FileClosePrompt = False
        cS3 = False
        cS4 = False
        cS2Changes = False
        cS3Changes = False
        cS4Changes = False
        DMsgHideals = False

        sGN3 = "Move a Line in the Draw"


        ReDim MSG(5)
        ' MoveLine reads only indices 1 and 2 of this array.
        ReDim tmp_SelectedValues(2)

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            Result = DialogResult.Cancel
        End If

        If Result <> DialogResult.Cancel Then
            ' The dialog receives the current heat and line, the heat count of session 1 and, for
            ' each heat, the line count of this session.
            tmp_Max = Comp.NumHeats(1)
            ReDim tmp_Max_Num_Heats(Comp.NumHeats(1))
            For I = 1 To Comp.NumHeats(1)
                tmp_Max_Num_Heats(I) = Comp.NumLines(cS, I)
            Next I

            frmX = New frm_DrawNewLine(tmp_SelectedValues, H, L, tmp_Max, tmp_Max_Num_Heats)
            ' Arrays are reference objects, so values the dialog stores into tmp_SelectedValues
            ' are seen here after ShowDialog returns.
            Result = frmX.ShowDialog
            frmX.Dispose()
        End If

        If Result <> DialogResult.Cancel Then

            ' When FormIsSaved(5) is set, the save confirmation shows MSG(5); cancelling it stops
            ' the move before Comp is touched.
            If Comp.FormIsSaved(5) Then
                cS4Changes = True
                cS4 = True
                MSG(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If FileClosePrompt Or cS2 Or cS3 Or cS4 Then

                SaveForm = New BralaRa.frm_SaveConfirm1a(Name, FileClosePrompt, cS2, cS3, cS4, MSG)
                Result = SaveForm.ShowDialog
                SaveForm.Dispose()

            End If
        End If

        ' Comp is changed only here, after every confirmation has passed, and the screen is then
        ' rebuilt from Comp.
        If Result <> DialogResult.Cancel Then

            MoveLine(cS, H, L, tmp_SelectedValues)

            ReDisplayDraw()

        End If

        ' The release calls run only when a change flag is set, which in this handler means
        ' FormIsSaved(5) was True.
        If Result <> DialogResult.Cancel Then
            If cS2Changes Or cS3Changes Or DMsgHideals Or cS4Changes Then

                ReleaseOpenForms1(Me.Name, 1,
                cS2Changes, cS3Changes, DMsgHideals, cS4Changes, MustRestartOSS0, MustRestartOSS1)

                ReleaseOpenForms2(Me.Name, 1,
                FileClosePrompt, cS2, cS3, cS4, MustRestartOSS0, MustRestartOSS1)


            End If

        End If

        ' MustRestartOSS1 starts False and is only handed to the release calls, so
        ' BringForewardChangesToOSS can run only if those calls set it.
        If Result <> DialogResult.Cancel Then
            If MustRestartOSS1 Then
                BringForewardChangesToOSS()
            End If
        End If

        ' After a completed move the data is revalidated, controls and menu items are refreshed,
        ' the comp file is rewritten to sp_CompFileName and diagnostic dumps are labelled
        ' "MoveLine".
        If Result <> DialogResult.Cancel Then
            VerifyData()
            EnableDisableControls2()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpControlCoordinates()
            DumpSnapShotFormInfo("MoveLine")
            DumpNewUserInputControlInfoDraw("AFTER")
        End If

        ' Focus returns to the data panel whether or not the action was cancelled.
        pnl_FormData.Focus()

    End Sub

    Private Sub CommonHandler_btn_MoveLine_Click_OLD(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Moves all lines of heat cH in session cS to the heat slot in tmp_SelectedValues(1), shifting
    ''' the heats in between by one position. The moving heat is buffered first because the shifts
    ''' overwrite its slot. With heats 1 to 4, moving heat 2 to slot 4 copies 3 into 2 and 4 into 3,
    ''' then the buffer into 4, giving 1, 3, 4, 2.
    ''' </summary>
    Private Sub MoveHeat(ByVal cS As Integer, ByVal cH As Integer, ByVal tmp_SelectedValues() As Integer)

        Dim H0_ As Integer
        Dim H As Integer
        Dim L As Integer
        Dim H2 As Integer
        Dim Draw() As String
        Dim DrawNumber() As String
        Dim cMax As Integer
        H0_ = cH
        H2 = tmp_SelectedValues(1)
        ReDim Draw(Comp.MaxNumLines)
        ReDim DrawNumber(Comp.MaxNumLines)

        cMax = Comp.NumLines(cS, H0_)
        For L = 1 To cMax
            If Comp.DrawMode = "IMGADraw" Then
                DrawNumber(L) = Comp.DrawNumber(cS, H0_, L)
            End If
            Draw(L) = Comp.Draw(cS, H0_, L)
        Next L

        ' Moving later: each heat from the source up to one before the target takes the contents
        ' and line count of the next heat. The loop ascends so every heat is read before it is
        ' overwritten. Old entries are cleared first, so a heat that receives fewer lines keeps no
        ' leftovers.
        If H0_ < H2 Then
            For H = H0_ To H2 - 1
                For L = 1 To Comp.NumLines(cS, H)
                    Comp.Draw(cS, H, L) = Nothing
                    If Comp.DrawMode = "IMGADraw" Then
                        Comp.DrawNumber(cS, H, L) = Nothing
                    End If
                Next L
                Comp.NumLines(cS, H) = Comp.NumLines(cS, H + 1)
                Comp.NumLines(cS, H) = Comp.NumLines(cS, H + 1)
                For L = 1 To Comp.NumLines(cS, H + 1)
                    Comp.Draw(cS, H, L) = Comp.Draw(cS, H + 1, L)
                    If Comp.DrawMode = "IMGADraw" Then
                        Comp.DrawNumber(cS, H, L) = Comp.DrawNumber(cS, H + 1, L)
                    End If
                Next L
            Next H
        ElseIf H2 < H0_ Then
            ' Moving earlier: the mirror case, descending from the source so each heat takes the
            ' contents and count of the heat before it.
            For H = H0_ To H2 + 1 Step -1
                For L = 1 To Comp.NumLines(cS, H)
                    Comp.Draw(cS, H, L) = Nothing
                    If Comp.DrawMode = "IMGADraw" Then
                        Comp.DrawNumber(cS, H, L) = Nothing
                    End If
                Next L
                Comp.NumLines(cS, H) = Comp.NumLines(cS, H - 1)
                Comp.NumLines(cS, H) = Comp.NumLines(cS, H - 1)
                For L = 1 To Comp.NumLines(cS, H - 1)
                    Comp.Draw(cS, H, L) = Comp.Draw(cS, H - 1, L)
                    If Comp.DrawMode = "IMGADraw" Then
                        Comp.DrawNumber(cS, H, L) = Comp.DrawNumber(cS, H - 1, L)
                    End If
                Next L
            Next H
        End If

        ' When source and target are equal, neither branch runs and the buffer is written back to
        ' the same heat. The target gets the buffered line count, and DrawNumber values are stored
        ' back through CInt.
        Comp.NumLines(cS, H2) = cMax

        For L = 1 To cMax
            Comp.Draw(cS, H2, L) = Draw(L)
            If Comp.DrawMode = "IMGADraw" Then
                Comp.DrawNumber(cS, H2, L) = CInt(DrawNumber(L))
            End If
        Next L


    End Sub

    Private Function MoveHeat_OLD(ByVal cS As Integer, ByVal cH As Integer) As DialogResult

    End Function

    ''' <summary>
    ''' Handles a heat's Move button; the Name holds session and heat separated by a dot, as in
    ''' "1.3". It follows the same gated chain as the line move, with frm_DrawMoveHeat supplying the
    ''' target heat.
    ''' </summary>
    Public Sub CommonHandler_btn_MoveHeat_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim SplitArray() As String
        Dim H As Integer
        Dim sGN3 As String
        Dim oFSO As Boolean
        Dim ThreadsRunning As Boolean
        Dim MustRestartOSS0 As Boolean
        Dim MustRestartOSS1 As Boolean
        Dim cS As Integer
        Dim cS2 As Boolean
        Dim cS2Changes As Boolean
        Dim FileClosePrompt As Boolean
        Dim cS3 As Boolean
        Dim cS3Changes As Boolean
        Dim cS4 As Boolean
        Dim cS4Changes As Boolean
        Dim DMsgHideals As Boolean
        Dim MSG() As String
        Dim Result As DialogResult
        Dim tmp_SelectedValues() As Integer
        Dim frmX As BralaRa.frm_DrawMoveHeat
        Dim SaveForm As BralaRa.frm_SaveConfirm1a
        Dim lcSessionDesc As String
        Dim lcHeatDesc As String
        Dim lcNumHeats As String

        SplitArray = CType(sender, Button).Name.Split(New Char() {"."c})
        cS = CInt(SplitArray(0))
        H = CInt(SplitArray(1))

        Result = DialogResult.None
        oFSO = False
        ThreadsRunning = False
        MustRestartOSS0 = False
        MustRestartOSS1 = False
        cS2 = False
        FileClosePrompt = False
        cS3 = False
        cS4 = False
        cS2Changes = False
        cS3Changes = False
        cS4Changes = False
        DMsgHideals = False

        sGN3 = "Move a Heat in the Draw"


        lcSessionDesc = ""
        lcHeatDesc = ""
        lcNumHeats = ""

        ReDim MSG(5)
        ' MoveHeat reads only index 1, as the target heat.
        ReDim tmp_SelectedValues(1)

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            Result = DialogResult.Cancel
        End If


        If Result <> DialogResult.Cancel Then
            ' The dialog gets the array, the current heat and the heat count of session 1.
            frmX = New frm_DrawMoveHeat(tmp_SelectedValues, H, Comp.NumHeats(1))
            Result = frmX.ShowDialog
            frmX.Dispose()
        End If

        If Result <> DialogResult.Cancel Then

            ' As in the line move, only FormIsSaved(5) can bring up the save confirmation.
            If Comp.FormIsSaved(5) Then
                cS4Changes = True
                cS4 = True
                MSG(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If FileClosePrompt Or cS2 Or cS3 Or cS4 Then

                SaveForm = New BralaRa.frm_SaveConfirm1a(Name, FileClosePrompt, cS2, cS3, cS4, MSG)
                Result = SaveForm.ShowDialog
                SaveForm.Dispose()

            End If
        End If

        ' Comp changes only after both dialogs pass, and the draw is then redisplayed.
        If Result <> DialogResult.Cancel Then

            MoveHeat(cS, H, tmp_SelectedValues)

            ReDisplayDraw()

        End If

        If Result <> DialogResult.Cancel Then
            If cS2Changes Or cS3Changes Or DMsgHideals Or cS4Changes Then

                ReleaseOpenForms1(Me.Name, 1,
                cS2Changes, cS3Changes, DMsgHideals, cS4Changes, MustRestartOSS0, MustRestartOSS1)

                ReleaseOpenForms2(Me.Name, 1,
                FileClosePrompt, cS2, cS3, cS4, MustRestartOSS0, MustRestartOSS1)

            End If
        End If

        If Result <> DialogResult.Cancel Then
            If MustRestartOSS1 Then
                BringForewardChangesToOSS()
            End If
        End If

        ' Revalidates, refreshes controls and menu, persists to sp_CompFileName and takes dumps
        ' labelled "MoveHeat".
        If Result <> DialogResult.Cancel Then
            VerifyData()
            EnableDisableControls2()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpControlCoordinates()

            DumpSnapShotFormInfo("MoveHeat")
            DumpNewUserInputControlInfoDraw("AFTER")
        End If

        pnl_FormData.Focus()

    End Sub

    Public Sub CommonHandler_btn_MoveHeat_Click_OLD(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Deletes the whole draw after a warning box with OK and Cancel; Cancel there, or at any
    ''' earlier stage, leaves Comp untouched. Here tD8 carries the FormIsSaved(5) case and takes
    ''' cS4's place in the calls to frm_SaveConfirm1a and ReleaseOpenForms2.
    ''' </summary>
    Private Sub btn_DeleteAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_DeleteAll.Click
        Dim cS2 As Boolean
        Dim cS2Changes As Boolean
        Dim FileClosePrompt As Boolean
        Dim cS3 As Boolean
        Dim cS3Changes As Boolean
        Dim cS4 As Boolean
        Dim DMsgHideals As Boolean
        Dim cS4Changes As Boolean
        Dim tD8 As Boolean
        Dim MustRestartOSS0 As Boolean
        Dim MustRestartOSS1 As Boolean
        Dim MSG(5) As String
        Dim Result As DialogResult = DialogResult.None
        Dim Msg3 As String
        Dim Butts As MessageBoxButtons
        Dim Icon As MessageBoxIcon
        Dim DefaultButt As MessageBoxDefaultButton
        Dim Msg1 As String
        Dim Msg2 As String


        cS2 = False
        FileClosePrompt = False
        cS3 = False
        cS4 = False
        cS2Changes = False
        cS3Changes = False
        cS4Changes = False
        DMsgHideals = False
        tD8 = False
        MustRestartOSS0 = False
        MustRestartOSS1 = False

        Msg2 = "Delete the Draw"

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            Result = DialogResult.Cancel
        End If

        If Result <> DialogResult.Cancel Then

            Msg1 = "Critical Action"
            Msg2 = "This action is critical and cannot be reverted! Proceed?" & vbCrLf & vbCrLf
            Msg3 = "The current Draw will be deleted and must be recreated from scratch."

            Butts = MessageBoxButtons.OKCancel
            Icon = MessageBoxIcon.Warning
            DefaultButt = MessageBoxDefaultButton.Button1
            Result = MessageBox.Show(Msg2 & Msg3, Msg1, Butts, Icon, DefaultButt)
        End If

        If Result <> DialogResult.Cancel Then

            If Comp.FormIsSaved(5) Then
                cS4Changes = True
                tD8 = True
                MSG(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If FileClosePrompt Or cS2 Or cS3 Or tD8 Then

                Dim SaveForm As BralaRa.frm_SaveConfirm1a = New BralaRa.frm_SaveConfirm1a(Name, FileClosePrompt, cS2, cS3, tD8, MSG)
                Result = SaveForm.ShowDialog
                SaveForm.Dispose()
            End If
        End If

        If Result <> DialogResult.Cancel Then


            ' In IMGADraw mode both the form's and Comp's count of finished draw parts return to
            ' zero along with the cleared data.
            If Comp.DrawMode = "IMGADraw" Then
                lcIMGADrawPartsDone = 0
                Comp.IMGADrawPartsDone = 0
            End If


            ' Both the Draw and DrawNumber collections are cleared in every draw mode.
            Comp.ClearDict("Draw")
            Comp.ClearDict("DrawNumber")

            ReDisplayDraw()
        End If

        If Result <> DialogResult.Cancel Then
            ' The release calls depend only on cS4Changes, which is set together with tD8 when
            ' FormIsSaved(5) was True.
            If cS2Changes Or cS3Changes Or DMsgHideals Or cS4Changes Then


                ReleaseOpenForms1(Name, 1,
                cS2Changes, cS3Changes, DMsgHideals, cS4Changes, MustRestartOSS0, MustRestartOSS1)

                ReleaseOpenForms2(Name, 1,
                FileClosePrompt, cS2, cS3, tD8, MustRestartOSS0, MustRestartOSS1)

            End If

            If Result <> DialogResult.Cancel Then
                If MustRestartOSS1 Then
                    BringForewardChangesToOSS()
                End If
            End If
        End If

        ' Revalidates, refreshes, persists to sp_CompFileName and takes dumps labelled
        ' "DeleteAll".
        If Result <> DialogResult.Cancel Then
            VerifyData()
            EnableDisableControls2()

            F0.UpdateMainMenuItems9()

            WriteCompFile(sp_CompFileName)

            DumpSnapShotFormInfo("DeleteAll")
            DumpNewUserInputControlInfoDraw("AFTER")
        End If

        pnl_FormData.Focus()

    End Sub

    Private Sub btn_DeleteAll_Click_OLD(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btn_SelectHighQualityDraw_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_SelectHighQualityDraw.Click

        MsgBox("btn_SelectHighQualityDraw_Click is Not Used!")
        End

    End Sub

    ''' <summary>
    ''' Starts a draw according to Comp.DrawMode, and each path first needs InitialValidationOK to
    ''' return True. NormalDraw and IMGADraw with one session, or one heat in session 1, go to
    ''' ProcessUserInputProsess1Session1Heat; otherwise ProcessUserInputSelectDraw is used. Seeding
    ''' calls ProcessUserInputMixSeeding, and any other mode only shows a message.
    ''' </summary>
    Private Sub btn_DrawAllSessions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_DrawAllSessions.Click


        Select Case Comp.DrawMode

            Case "NormalDraw", "IMGADraw"
                If InitialValidationOK() Then

                    If Comp.NumSessions = 1 Or Comp.NumHeats(1) = 1 Then

                        ProcessUserInputProsess1Session1Heat()

                    Else
                        ProcessUserInputSelectDraw()
                    End If
                Else
                    MsgBox("Partisipant list is invalid. Not Possible to Draw!")
                End If
            Case "Seeding"
                If InitialValidationOK() Then
                    ProcessUserInputMixSeeding()
                Else
                    MsgBox("Partisipant list is invalid. Not Possible to populate the first Session for Seeding!")
                End If
            Case Else
                MsgBox("Invalied value for lcDrawMode: " & Comp.DrawMode)
        End Select
        pnl_FormData.Focus()

    End Sub

    ''' <summary>
    ''' Replaces the draw with one picked in frm_SelectDraw. The warning box appears only when
    ''' Comp.DrawIsNotEmpty() is True. With an empty draw, Result stays None and the flow goes on to
    ''' the save confirmation and the selection dialog.
    ''' </summary>
    Private Sub ProcessUserInputSelectDraw()


        Dim S As Integer
        Dim H As Integer
        Dim L As Integer
        Dim MSG() As String
        Dim MustRestartOSS0 As Boolean
        Dim MustRestartOSS1 As Boolean
        Dim cS2 As Boolean
        Dim cS2Changes As Boolean
        Dim FileClosePrompt As Boolean
        Dim cS3 As Boolean
        Dim cS3Changes As Boolean
        Dim cS4 As Boolean
        Dim cS4Changes As Boolean
        Dim DMsgHideals As Boolean
        Dim Msg3 As String
        Dim Result As DialogResult = DialogResult.None
        Dim Msg1 As String
        Dim Msg2 As String

        Dim SD As frm_SelectDraw


        cS2 = False
        FileClosePrompt = False
        cS3 = False
        cS4 = False
        cS2Changes = False
        cS3Changes = False
        cS4Changes = False
        DMsgHideals = False

        ReDim MSG(5)
        Msg1 = "Choosing a High Quality Draw"

        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            Result = DialogResult.Cancel
        End If

        If Result <> DialogResult.Cancel Then
            If Comp.DrawIsNotEmpty() Then
                Msg1 = "Critical Action"
                Msg2 = "This action is critical and cannot be reverted! Proceed?" & vbCrLf & vbCrLf
                Msg3 = "The current Draw (if any) will be deleted and must be recreated from scratch."

                Dim Butts As MessageBoxButtons = MessageBoxButtons.OKCancel
                Dim Icon As MessageBoxIcon = MessageBoxIcon.Warning
                Dim DefaultButt As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
                Result = MessageBox.Show(Msg2 & Msg3, Msg1, Butts, Icon, DefaultButt)
            End If
        End If

        If Result <> DialogResult.Cancel Then

            If Comp.FormIsSaved(5) Then
                cS4Changes = True
                cS4 = True
                MSG(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If FileClosePrompt Or cS2 Or cS3 Or cS4 Then

                Dim SaveForm As BralaRa.frm_SaveConfirm1a = New BralaRa.frm_SaveConfirm1a(Name, FileClosePrompt, cS2, cS3, cS4, MSG)
                Result = SaveForm.ShowDialog
                SaveForm.Dispose()
            End If
        End If

        If Result <> DialogResult.Cancel Then
            If Result <> DialogResult.Cancel Then
                SD = New frm_SelectDraw
                ' AccessibleDescription carries EasyHeats into the dialog; after it closes, the
                ' same property's value is passed to ReadSavedDrawFile9.
                SD.AccessibleDescription = EasyHeats
                Result = SD.ShowDialog
                ' Only an OK result loads a draw. The dialog's result is kept in Result, so Cancel
                ' here also skips every later stage.
                If Result = DialogResult.OK Then

                    ' The loop bounds below are the values in Comp.NumLines after ResetNumLines
                    ' and ReadSavedDrawFile9 have run.
                    ResetNumLines()

                    ReadSavedDrawFile9(M13.SD, SD.AccessibleDescription)

                    AddingSavedDrawToScreen = True
                    For S = 1 To Comp.NumSessions
                        For H = 1 To Comp.NumHeats(1)
                            For L = 1 To Comp.NumLines(S, H)
                                ' NormalDraw stores unit ids converted from the saved values
                                ' through UnitIdFromIndex. IMGADraw keeps the saved value as the
                                ' draw number and blanks the draw entry. Other modes write
                                ' nothing.
                                If Comp.DrawMode = "NormalDraw" Then
                                    Comp.Draw(S, H, L) = Comp.UnitIdFromIndex(M13.SD.Draw(S, H, L), 1)
                                ElseIf Comp.DrawMode = "IMGADraw" Then
                                    Comp.DrawNumber(S, H, L) = M13.SD.Draw(S, H, L)
                                    Comp.Draw(S, H, L) = ""
                                End If
                            Next L
                        Next H
                    Next S
                    AddingSavedDrawToScreen = False

                    ' Validation and redisplay run only when a draw was loaded, after the flag has
                    ' been reset.
                    Final_Validation()
                    ReDisplayDraw()
                End If
                SD.Dispose()
            End If
        End If

        If Result <> DialogResult.Cancel Then
            If cS2Changes Or cS3Changes Or DMsgHideals Or cS4Changes Then
                ReleaseOpenForms1(Me.Name, 1,
                cS2Changes, cS3Changes, DMsgHideals, cS4Changes, MustRestartOSS0, MustRestartOSS1)
                ReleaseOpenForms2(Me.Name, 1,
                FileClosePrompt, cS2, cS3, cS4, MustRestartOSS0, MustRestartOSS1)
            End If

            If Result <> DialogResult.Cancel Then
                If MustRestartOSS1 Then
                    BringForewardChangesToOSS()
                End If
            End If
        End If

        ' Revalidates, refreshes controls and menu, rewrites the comp file and takes the
        ' diagnostic dumps.
        If Result <> DialogResult.Cancel Then
            VerifyData()
            EnableDisableControls2()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("DeleteAll")
            DumpNewUserInputControlInfoDraw("AFTER")
        End If

        pnl_FormData.Focus()


    End Sub

End Class
