' Handles the draw screen's events and helpers. It reorders a drawn sequence so that each heat
' after session 1 is led by a name that has not yet led a heat, and checks unit names. It writes
' draw names or numbers into the grid of text boxes addressed by cKey(session, heat, line), clears
' that grid, and moves the header, control and data panels up or down. Grid loops take the heat
' count from session 1 for every session and the line count for each session and heat. Screen
' writes are skipped when the first grid box reports InvokeRequired. All panel layout changes go
' through ReConfigureFormPanels2.
Option Explicit On

Imports BralaRa.M4

Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' Each of these three flags is True only between its radio button's GotFocus and LostFocus
    ''' events.
    ''' </summary>
    Private rbtn_DrawFast_ExecuteCode As Boolean 'Needed to fix errors caused by double clicking on radiobutton
    Private rbtn_DrawBestKnown_ExecuteCode As Boolean 'Needed to fix errors caused by double clicking on radiobutton
    Private rbtn_DrawExtensive_ExecuteCode As Boolean 'Needed to fix errors caused by double clicking on radiobutton
    ''' <summary>
    ''' Holds a draw as participant numbers indexed by session, heat and line. Inside
    ''' Write_TheDraw_to_Screen, a parameter with the same name hides this field.
    ''' </summary>
    Private BestDrawSoFar(,,) As Integer
    ''' <summary>
    ''' Reset at the start of each Sequense_Draw call. Set True when a heat in session 2 or later
    ''' holds only names that have already led a heat.
    ''' </summary>
    Private SequenceFailed As Boolean
#End Region

#Region "Sequense_Draw"
    ''' <summary>
    ''' Reads the names currently in the draw-name boxes, reorders every heat after session 1 in the
    ''' local D3S array, and then writes the whole grid back through ReWriteDraw.
    ''' </summary>
    Private Sub Sequense_Draw()
        'Developed 01/07/2012
        'Developed to bring order to the messy draw from original SyveVel program.

        Dim S, H, L As Short
        Dim TPI As Integer

        Dim DT(M3b.Comp.TotNumTPIs) As String
        Dim TotNumDrawnTPIs As Integer = 0
        Dim HeatFilled As Boolean
        Dim NotFoundYet As Boolean
        Dim DrawName As String

        ' D3S holds the new order apart from the text boxes, so the reordering loop keeps reading
        ' the old names until the final write-back.
        Dim D3S(M3b.Comp.NumSessions, M3b.Comp.NumHeats(1), M3b.Comp.MaxNumLines) As String 'In my draw Big H goes from 1 to Comp.MaxNumheats.S. In my draw Small l goes from 1 to Comp.MaxNumLines
        Dim LastLine As Integer

        SequenceFailed = False

        'Insert the Drawnames from Session 1 into DT
        For H = 1 To M3b.Comp.NumHeats(1)
            TotNumDrawnTPIs = TotNumDrawnTPIs + 1
            DT(TotNumDrawnTPIs) = tbox2_DrawName(cKey(1, H, 1)).Text
        Next

        ' Session 1 is copied in its existing order; only later sessions are reordered.
        For H = 1 To M3b.Comp.NumHeats(1)
            For L = 1 To M3b.Comp.NumLines(1, H)
                DrawName = tbox2_DrawName(cKey(1, H, L)).Text
                D3S(1, H, L) = DrawName
            Next
        Next

        'Insert the Drawnames from sessions 2 to last into DT
        For S = 2 To M3b.Comp.NumSessions
            For H = 1 To M3b.Comp.NumHeats(1)
                HeatFilled = False
                ' LastLine is the next free slot counted from the bottom. Names that already led a
                ' heat are placed there, moving upward.
                LastLine = M3b.Comp.NumLines(S, H)

                For L = 1 To M3b.Comp.NumLines(S, H)
                    NotFoundYet = False

                    If HeatFilled = False Then
                        ' Linear search of DT. On a match, the name goes into the current bottom
                        ' slot and the search stops.
                        For TPI = 1 To TotNumDrawnTPIs
                            If tbox2_DrawName(cKey(S, H, L)).Text = DT(TPI) Then
                                NotFoundYet = True
                                DrawName = tbox2_DrawName(cKey(S, H, L)).Text
                                D3S(S, H, LastLine) = DrawName
                                LastLine = LastLine - 1
                                ' LastLine only reaches 0 while searching when every line of the
                                ' heat matched DT, so the heat has no new leader. Its names end up
                                ' in reverse order and the flag is raised. Example with two lines,
                                ' both in DT: the line-1 name goes to slot 2 (LastLine 1), then
                                ' the line-2 name goes to slot 1 (LastLine 0).
                                If LastLine = 0 Then
                                    SequenceFailed = True
                                End If
                                Exit For
                            End If
                        Next
                        If NotFoundYet = False Then
                            HeatFilled = True
                            DrawName = tbox2_DrawName(cKey(S, H, L)).Text
                            D3S(S, H, 1) = DrawName
                            TotNumDrawnTPIs = TotNumDrawnTPIs + 1
                            DT(TotNumDrawnTPIs) = tbox2_DrawName(cKey(S, H, L)).Text
                        End If
                    Else 'HeatFilled=True
                        ' Once the leader is placed, the remaining names skip the DT search and
                        ' keep filling upward from LastLine. Example: for A, C, D, E with only A
                        ' in DT, the result is C, E, D, A.
                        DrawName = tbox2_DrawName(cKey(S, H, L)).Text
                        D3S(S, H, LastLine) = DrawName
                        LastLine = LastLine - 1 'Not needed here! LastLine has to be 1 to M3b.Comp.NumLines(1, H) so when moved leftwards LastLine=0
                        NotFoundYet = False
                    End If
                Next L
            Next H
        Next S

        Dim TempDrawName As String

        ' Write-back happens only on the UI thread. If the first box needs Invoke, every write is
        ' skipped and the screen keeps its old order.
        For S = 1 To M3b.Comp.NumSessions
            For H = 1 To M3b.Comp.NumHeats(1)
                For L = 1 To M3b.Comp.NumLines(S, H)
                    TempDrawName = D3S(S, H, L)
                    If tbox2_DrawName(cKey(1, 1, 1)).InvokeRequired = True Then
                        'Ignore...Error Message On Screen.
                    Else
                        Call ReWriteDraw(TempDrawName, S, H, L)
                    End If
                Next
            Next
        Next
    End Sub
#End Region

#Region "InitialValidationOK"

    ''' <summary>
    ''' Returns False when any unit name is empty or when two different unit IDs share a name. Both
    ''' checks always run, so both messages can appear.
    ''' </summary>
    Private Function InitialValidationOK() As Boolean
        'Developed 14/07/2013

        Dim IDm, IDn As String
        Dim DTFound As Boolean = False
        Dim DPFound As Boolean = False

        ' Stops at the first empty name, so the message appears at most once.
        For Each IDm In M3b.Comp.AllUnitIDs
            If M3b.Comp.UnitName(IDm) = "" Then
                DTFound = True
                MsgBox("One or more Teams/Pairs/Individuals are empty!")
                Exit For
            End If
        Next

        ' Compares every ordered pair of IDs, so n units cost n times n comparisons. The outer
        ' Exit For ends the scan after the first duplicate is found.
        For Each IDm In M3b.Comp.AllUnitIDs
            For Each IDn In M3b.Comp.AllUnitIDs
                If Not IDm = IDn And M3b.Comp.UnitName(IDm) = M3b.Comp.UnitName(IDn) Then
                    DPFound = True
                    MsgBox("One or more Teams/Pairs/Individuals have the same name!")
                    Exit For
                End If
            Next
            If DPFound = True Then
                Exit For
            End If
        Next

        If DTFound = True Or DPFound = True Then
            Return (False)
        Else
            Return (True)
        End If
    End Function

#End Region


#Region "btn_AnalyseDraw2_Click"
    ''' <summary>
    ''' The analysis form opens only when CorrectDraw("Analyse") returns True. It is shown modally
    ''' and disposed after closing, and focus then returns to the data panel.
    ''' </summary>
    Private Sub btn_AnalyseDraw2_Click(sender As Object, e As EventArgs) Handles btn_AnalyseDraw.Click
        'Begun 21/04/2015

        If Not CorrectDraw("Analyse") Then
            Exit Sub
        End If

        Dim frm_AnalyseDraw2 As New frm_AnalyseDraw
        frm_AnalyseDraw2.ShowDialog()
        frm_AnalyseDraw2.Dispose()
        pnl_FormData.Focus()
    End Sub
#End Region


#Region "btn_AnalyzeDraw_Click"
    ''' <summary>
    ''' End stops the whole application right after the message.
    ''' </summary>
    Private Sub btn_AnalyzeDraw_Click(sender As Object, e As EventArgs) Handles btn_AnalyzeDrawOLD.Click
        MsgBox("Do NOT USE")
        End
    End Sub

#End Region


#Region "DisplayMoveButtons"
    Public Sub DisplayMoveButtons()
    End Sub
#End Region

#Region "EnableDisableControls"
    ''' <summary>
    ''' Each Byte argument controls one control: 0 disables it, 1 enables it, 2 leaves it unchanged,
    ''' and values above 2 show a message. The opening message and End stop the program before any
    ''' of that runs.
    ''' </summary>
    Private Sub EnableDisableControls(ByVal btnDrawAllSessions As Byte, ByVal btnCancelDraw As Byte,
                                      ByVal btnPrintDraw As Byte, ByVal btnRearrange As Byte, ByVal btnAnalyseDraw As Byte,
                                      ByVal btnPrintAnalyze As Byte, ByVal btnDeleteAll As Byte, ByVal cboxNumHeats As Byte,
                                      ByVal cboxNumLines As Byte, ByVal cboxSavedDraws As Byte, ByVal btnSaveDrawToFile As Byte,
                                      ByVal btnRenameSavedDraw As Byte, ByVal btnDeleteSavedDraw As Byte,
                                      ByVal btnSave As Byte, ByVal btnClose As Byte, ByVal btnUploadDraw As Byte,
                                      ByVal btnAllocateNames As Byte)
        'Modified 09/01/2014
        MsgBox("Do Not Use!")
        End

        If btnDrawAllSessions = 0 Then btn_DrawAllSessions.Enabled = False
        If btnDrawAllSessions = 1 Then btn_DrawAllSessions.Enabled = True
        If btnDrawAllSessions > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        btn_DrawAllSessions.Refresh() 'Conflicts with some tbox.BackColor = m12.InActiveTboxColor ??

        If btnCancelDraw = 0 Then btn_CancelDraw.Enabled = False
        If btnCancelDraw = 1 Then btn_CancelDraw.Enabled = True
        If btnCancelDraw > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        btn_CancelDraw.Refresh()

        If btnPrintDraw = 0 Then btn_PrintDraw.Enabled = False
        If btnPrintDraw = 1 Then btn_PrintDraw.Enabled = True
        If btnPrintDraw > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        btn_PrintDraw.Refresh()

        If btnRearrange = 0 Then btn_Rearrange.Enabled = False
        If btnRearrange = 1 Then btn_Rearrange.Enabled = True
        If btnRearrange > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        btn_Rearrange.Refresh()

        ' Outside NormalDraw mode, Rearrange is forced off whatever its argument says; Analyse is
        ' treated the same way below.
        If Not M3b.Comp.DrawMode = "NormalDraw" Then btn_Rearrange.Enabled = False

        If btnAnalyseDraw = 0 Then btn_AnalyseDraw.Enabled = False
        If btnAnalyseDraw = 1 Then btn_AnalyseDraw.Enabled = True
        If btnAnalyseDraw > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        btn_AnalyseDraw.Refresh()

        If Not M3b.Comp.DrawMode = "NormalDraw" Then btn_AnalyseDraw.Enabled = False

        If btnDeleteAll = 0 Then btn_DeleteAll.Enabled = False
        If btnDeleteAll = 1 Then btn_DeleteAll.Enabled = True
        If btnDeleteAll > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        btn_DeleteAll.Refresh()

        If cboxNumHeats = 0 Then cbox_NumHeats.Enabled = False
        If cboxNumHeats = 1 Then cbox_NumHeats.Enabled = True
        If cboxNumHeats > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        cbox_NumHeats.Refresh()

        If cboxNumLines = 0 Then cbox_NumLines.Enabled = False
        If cboxNumLines = 1 Then cbox_NumLines.Enabled = True
        If cboxNumLines > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        cbox_NumLines.Refresh()

        If cboxSavedDraws = 0 Then cbox_SavedDraws.Enabled = False
        If cboxSavedDraws = 1 Then cbox_SavedDraws.Enabled = True
        If cboxSavedDraws > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        If cbox_SavedDraws.Items.Count = 0 Then cbox_SavedDraws.Enabled = False

        If cboxSavedDraws = 0 Then cbox_SavedDraws.Enabled = False
        If cboxSavedDraws = 1 Then cbox_SavedDraws.Enabled = True
        If cboxSavedDraws > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        cbox_SavedDraws.Refresh()

        If btnSaveDrawToFile = 0 Then btn_SaveDrawToFile.Enabled = False
        If btnSaveDrawToFile = 1 Then btn_SaveDrawToFile.Enabled = True
        If btnSaveDrawToFile > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        btn_SaveDrawToFile.Refresh()

        If btnRenameSavedDraw = 0 Then btn_RenameSavedDraw.Enabled = False
        If btnRenameSavedDraw = 1 Then btn_RenameSavedDraw.Enabled = True
        If btnRenameSavedDraw > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        btn_RenameSavedDraw.Refresh()

        If btnDeleteSavedDraw = 0 Then btn_DeleteSavedDraw.Enabled = False
        If btnDeleteSavedDraw = 1 Then btn_DeleteSavedDraw.Enabled = True
        If btnDeleteSavedDraw > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        btn_DeleteSavedDraw.Refresh()

        If btnSave = 0 Then btn_Save.Enabled = False
        If btnSave = 1 Then btn_Save.Enabled = True
        If btnSave > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        btn_Save.Refresh()

        If btnClose = 0 Then btn_Close.Enabled = False
        If btnClose = 1 Then btn_Close.Enabled = True
        If btnClose > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        btn_Close.Refresh()

        If btnUploadDraw = 0 Then btn_UploadDraw.Enabled = False
        If btnUploadDraw = 1 Then btn_UploadDraw.Enabled = True
        If btnUploadDraw > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        btn_UploadDraw.Refresh()

        If btnAllocateNames = 0 Then btn_AllocateNames.Enabled = False
        If btnAllocateNames = 1 Then btn_AllocateNames.Enabled = True
        If btnAllocateNames > 2 Then MsgBox("Invalid input value for EnableDisableControls: ")
        btn_AllocateNames.Refresh()

        ' Allocate Names stays enabled only in IMGADraw mode and only once lcIMGADrawPartsDone is
        ' nonzero.
        If Not M3b.Comp.DrawMode = "IMGADraw" Then
            btn_AllocateNames.Enabled = False
        End If

        If lcIMGADrawPartsDone = 0 Then
            btn_AllocateNames.Enabled = False
        End If
    End Sub
#End Region

#Region "Write_The_Draw_to_Screen"
    ''' <summary>
    ''' Shows a draw of participant numbers on the grid, converting each number to display text
    ''' according to DrawMode.
    ''' </summary>
    Private Sub Write_TheDraw_to_Screen(ByVal BestDrawSoFar As Integer(,,))
        Dim S, H, L As Short
        Dim TeamName As String

        For S = 1 To M3b.Comp.NumSessions
            For H = 1 To M3b.Comp.NumHeats(1)
                For L = 1 To M3b.Comp.NumLines(S, H)
                    ' In IMGADraw mode the stored number itself is shown. Otherwise
                    ' PartisipantName turns the number into a name.
                    If M3b.Comp.DrawMode = "IMGADraw" Then
                        TeamName = CStr(BestDrawSoFar(S, H, L))
                    Else
                        TeamName = PartisipantName(BestDrawSoFar(S, H, L))
                    End If
                    ' Same UI-thread guard as in Sequense_Draw: off that thread, nothing is
                    ' written.
                    If tbox2_DrawName(cKey(1, 1, 1)).InvokeRequired = True Then
                        'Ignore...Error Message On Screen.
                    Else
                        Call DisplayDraw(TeamName, S, H, L)
                    End If
                Next
            Next
        Next
    End Sub
#End Region

#Region "DisplayDraw"
    ''' <summary>
    ''' Chooses the target box by mode: the draw-number box in IMGADraw mode, the draw-name box
    ''' otherwise.
    ''' </summary>
    Public Sub DisplayDraw(ByVal TeamName As String, ByVal S As Short, ByVal H As Short, ByVal L As Short)
        'Developed 05/02/2012

        If M3b.Comp.DrawMode = "IMGADraw" Then
            'UPGRADE_WARNING: Couldn't resolve default property of object tbox2_DrawNumber().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            tbox2_DrawNumber(cKey(S, H, L)).Text = TeamName
        Else
            'UPGRADE_WARNING: Couldn't resolve default property of object tbox2_DrawName().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            tbox2_DrawName(cKey(S, H, L)).Text = TeamName
        End If
    End Sub

    ''' <summary>
    ''' Always writes the draw-name box, whatever DrawMode is. Sequense_Draw relies on this because
    ''' it reorders names.
    ''' </summary>
    Public Sub ReWriteDraw(ByVal TeamName As String, ByVal S As Short, ByVal H As Short, ByVal L As Short)
        'Developed 01/07/2012
        'UPGRADE_WARNING: Couldn't resolve default property of object tbox2_DrawName().Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        tbox2_DrawName(cKey(S, H, L)).Text = TeamName
    End Sub
#End Region

#Region "RadioButton focus"
    Private Sub rbtn_DrawFast_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_DrawFast.GotFocus
        rbtn_DrawFast_ExecuteCode = True
    End Sub

    Private Sub rbtn_DrawFast_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_DrawFast.LostFocus
        rbtn_DrawFast_ExecuteCode = False
    End Sub

    Private Sub rbtn_DrawBestKnown_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_DrawBestKnown.GotFocus
        rbtn_DrawBestKnown_ExecuteCode = True
    End Sub

    Private Sub rbtn_DrawBestKnown_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_DrawBestKnown.LostFocus
        rbtn_DrawBestKnown_ExecuteCode = False
    End Sub

    Private Sub rbtn_DrawExtensive_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_DrawExtensive.GotFocus
        rbtn_DrawExtensive_ExecuteCode = True
    End Sub

    Private Sub rbtn_DrawExtensive_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_DrawExtensive.LostFocus
        rbtn_DrawExtensive_ExecuteCode = False
    End Sub
#End Region

#Region "ClearDraw"
    ''' <summary>
    ''' Clears only the screen: both text boxes of every line, the move buttons and the saved-draw
    ''' selection. The draw data in M3b.Comp is left as it is.
    ''' </summary>
    Private Sub ClearDraw()
        Dim S, H, L As Integer

        For S = 1 To M3b.Comp.NumSessions
            For H = 1 To M3b.Comp.NumHeats(1)
                For L = 1 To M3b.Comp.NumLines(S, H)
                    'UPGRADE_WARNING: Couldn't resolve default property of object tbox2_DrawNumber(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    tbox2_DrawNumber(cKey(S, H, L)).Text = ""
                    'UPGRADE_WARNING: Couldn't resolve default property of object tbox2_DrawNumber(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    tbox2_DrawNumber(cKey(S, H, L)).Refresh()
                    'UPGRADE_WARNING: Couldn't resolve default property of object tbox2_DrawName(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    tbox2_DrawName(cKey(S, H, L)).Text = ""
                    'UPGRADE_WARNING: Couldn't resolve default property of object tbox2_DrawName(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    tbox2_DrawName(cKey(S, H, L)).Refresh()
                Next
            Next
        Next

        ' Move buttons are hidden per line with a session, heat and line key, and per heat with a
        ' session and heat key.
        For S = 1 To M3b.Comp.NumSessions
            For H = 1 To M3b.Comp.NumHeats(1)
                For L = 1 To M3b.Comp.NumLines(S, H)
                    btn2_MoveTPI(cKey(S, H, L)).Visible = False
                Next
                btn2_MoveHeat(cKey(S, H)).Visible = False
            Next
        Next

        'UPGRADE_WARNING: Couldn't resolve default property of object cbox_SavedDraws. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cbox_SavedDraws.Text = ""
        'UPGRADE_WARNING: Couldn't resolve default property of object cbox_SavedDraws. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cbox_SavedDraws.Refresh()
    End Sub
#End Region

#Region "ClearDraw"
    ''' <summary>
    ''' Resets the stored draw first and then copies it to the screen. Number boxes therefore show
    ''' "0" rather than being blank, and name boxes end up empty because their Text is set to
    ''' Nothing.
    ''' </summary>
    Private Sub ClearDraw2()
        Dim S, H, L As Integer

        For S = 1 To M3b.Comp.NumSessions
            For H = 1 To M3b.Comp.NumHeats(1)
                For L = 1 To M3b.Comp.NumLines(S, H)
                    M3b.Comp.DrawNumber(S, H, L) = 0
                    M3b.Comp.Draw(S, H, L) = Nothing

                    'UPGRADE_WARNING: Couldn't resolve default property of object tbox2_DrawNumber(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    tbox2_DrawNumber(cKey(S, H, L)).Text = CStr(M3b.Comp.DrawNumber(S, H, L))
                    'UPGRADE_WARNING: Couldn't resolve default property of object tbox2_DrawName(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    tbox2_DrawName(cKey(S, H, L)).Text = M3b.Comp.Draw(S, H, L)
                Next
            Next
        Next

    End Sub
#End Region

#Region "ReConfigureFormPanels"
    ''' <summary>
    ''' Only shows a message; ReConfigureFormPanels2 does the layout work.
    ''' </summary>
    Private Sub ReConfigureFormPanels(ByVal FirstTime As Boolean, ByVal FormDataStart As String)
        'Developed 17/07/2012

        MsgBox("Do Not Use!")
    End Sub
#End Region

#Region "ReConfigureFormPanels2"
    ''' <summary>
    ''' Lays out the header, control and data panels through ReConfMainPanels2. NewFormDataStart is
    ''' "High", "Low" or "Auto".
    ''' </summary>
    Private Sub ReConfigureFormPanels2(ByVal FirstTime As Boolean, ByVal NewFormDataStart As String)
        'Developed 02/03/2014

        If tpAutoTest Then
            ' In auto-test runs, slot 4 counts panel rebuilds for this form; the same number 4
            ' identifies this form in the size, load and close handlers.
            spFormPanelsResetCounter(4) += 1
        End If

        Dim TempFormName = "frm_Draw"

        Call ReConfMainPanels2(TempFormName, FirstTime, NewFormDataStart, Me, Me.pnl_FormHeader, Me.pnl_FormCtrl, Me.pnl_FormData)

        ' The control button's tooltip is updated only for "High" or "Low". With "Auto" it keeps
        ' its previous text.
        If NewFormDataStart = "High" Then
            Me.ttip_CtrlButton.SetToolTip(Me.btn_Ctrl, ShowControlsMsgHigh())
        ElseIf NewFormDataStart = "Low" Then
            Me.ttip_CtrlButton.SetToolTip(Me.btn_Ctrl, ShowControlsMsgLow())
        End If

        Call DumpControlCoordinates()    'For debugging purposes
        Me.pnl_FormData.Focus()
    End Sub
#End Region


#Region "frm_Draw_SizeChanged"
    ''' <summary>
    ''' Rebuilds the panels after a resize, except while the competition is closing, while rebuilds
    ''' are suppressed, while this form is loading, or when another form is active.
    ''' </summary>
    Private Sub frm_Draw_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        'Developed 02/03/2014

        If sp_CompIsClosing Then Exit Sub
        If spSuppressRebuildOfPanels Then Exit Sub
        If sp_FormIsLoading(4) Then Exit Sub
        If sp_ActiveFormNum <> 4 Then Exit Sub
        Call ReConfigureFormPanels2(False, "Auto")
    End Sub

#End Region

#Region "btn_Ctrl_Click"
    ''' <summary>
    ''' Toggles the layout: if the data panel currently sits below the control panel it moves
    ''' "High", otherwise it moves "Low".
    ''' </summary>
    Private Sub btn_Ctrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ctrl.Click
        'Develped 02/03/2014
        If pnl_FormData.Location.Y > pnl_FormCtrl.Location.Y Then
            Call ReConfigureFormPanels2(False, "High")
        ElseIf pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then
            Call ReConfigureFormPanels2(False, "Low")
        Else
            MsgBox("Internal Error in btn_Ctrl_Click")
        End If
    End Sub
#End Region

#Region "pnl_FormHeader_Click"
    ''' <summary>
    ''' Clicking the header moves the data panel "Low"; clicking the data panel moves it "High".
    ''' </summary>
    Private Sub pnl_FormHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnl_FormHeader.Click
        'Develped 02/03/2014
        Call ReConfigureFormPanels2(False, "Low")
    End Sub

#End Region

#Region "pnl_FormData_Click"
    Private Sub pnl_FormData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnl_FormData.Click
        'Develped 02/03/2014
        Call ReConfigureFormPanels2(False, "High")
    End Sub

#End Region

#Region "Me_KeyDown"
    ''' <summary>
    ''' PageDown moves the layout "Low" and PageUp moves it "High". SuppressKeyPress stops the key
    ''' from also reaching the focused control.
    ''' </summary>
    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'Developed 02/03/2014
        If (e.KeyCode = Keys.PageDown) Then
            e.SuppressKeyPress = True
            Call ReConfigureFormPanels2(False, "Low")
        ElseIf (e.KeyCode = Keys.PageUp) Then
            e.SuppressKeyPress = True
            Call ReConfigureFormPanels2(False, "High")
        End If
    End Sub
#End Region

#Region "DataOK"
    Private Function DataOK() As Boolean
        'Developed 12/05/2012

    End Function
#End Region

#Region "frm_FormClosed"
    ''' <summary>
    ''' Clears the stored reference for form 4, the slot this form uses, once the form is closed.
    ''' </summary>
    Private Sub frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        'Developed 02/03/2014
        Call M4x.SetThisFormToNothing(4)
    End Sub

#End Region


#Region "Venue"
    ''' <summary>
    ''' Shows the created-line count for session 1, but only in auto-test mode.
    ''' </summary>
    Private Sub lbl_CompName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_CompName.Click
        'Developed 14/03/2013
        'Validation for developing auto-test procedure.

        If tpAutoTest = False Then Exit Sub

        MsgBox("NumCreatedLines(1) = " & CStr(NumCreatedLines(1)))
    End Sub


#End Region

#Region "CompPlaceDate"
    ''' <summary>
    ''' Shows the created-heat count, but only in auto-test mode.
    ''' </summary>
    Private Sub lbl_CompPlaceDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_CompPlaceDate.Click
        'Developed 14/03/2013
        'Validation for developing auto-test procedure.

        If tpAutoTest = False Then Exit Sub

        MsgBox("NumCreatedHeats = " & CStr(NumCreatedHeats))
    End Sub


#End Region

    Private Function PartisipantFlag(ByVal x As Integer) As String

    End Function

#Region "frm_Draw_Paint"
    ''' <summary>
    ''' Leaves all painting to PaintLaptopBottomLine, passing on the paint event arguments.
    ''' </summary>
    Private Sub frm_Draw_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Call PaintLaptopBottomLine(e)
    End Sub
#End Region


End Class
