' Prepares this race-editing form when it loads. It sizes the form to the main window, loads the
' language texts and builds a formatted info box. It then works out each session's status from the
' draw and result data, reads the race list file, and creates and places the session and heat
' panels and their buttons. Finally it shows session 1 by clicking that session's button.
' ReDisplaySessionPanel redraws the session panel for one session and hides the heat panel, and in
' auto-test mode it writes button coordinates to a text file.
Imports System.IO

Partial Public Class frm_ChOss2
    Inherits System.Windows.Forms.Form

    Private Sub frm_ChOss2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim IX, IY, IXMax, MaxNumHeats, MaxNumLines, MaxNumRaces, AllAheadLSize As Integer
        Dim AtLeast1TeamHasMorePointsBefore As Boolean
        Dim tmpSessionDesc As String
        Me.WindowState = FormWindowState.Normal
        Me.Location = New System.Drawing.Point(10, 10)
        ' With the origin at (10,10) and 20 taken off each dimension, the form fits inside the
        ' main form's client area with a 10px margin on every side.
        Me.Height = M11.F0.ClientRectangle.Height - 20
        Me.Width = M11.F0.ClientRectangle.Width - 20
        ' This must run before the Msg1 lines below, because those lines append separators to the
        ' strings that ApplyLanguage loads.
        ApplyLanguage()
        For X = 1 To M3b.Comp.TotNumSessions
            SessionViewDisabled(X) = M3b.ChOss.AdvancedRacesMode(X)
        Next
        ReDim PendingUpdatesInUnit(3)
        ' Both arrays are sized by the heat count of the last session, TotNumSessions.
        ReDim PendingUpdatesInFinal(M3b.ChOss.NumHeats(M3b.Comp.TotNumSessions))
        ReDim RecalcFinal(M3b.ChOss.NumHeats(M3b.Comp.TotNumSessions))


        Msg1L1 = Msg1L1 & vbCrLf & vbCrLf
        ' Runs of tabs separate the three parts of the second line so they read as columns in the
        ' info box.
        Msg1L2 = Msg1L2a & vbTab & vbTab & vbTab & vbTab & vbTab & Msg1L2b & vbTab & vbTab & vbTab & vbTab & Msg1L2c & vbCrLf
        Msg1L3 = Msg1L3a & vbTab & vbTab & Msg1L3b & vbCrLf & vbCrLf
        Msg1L4 = Msg1L4 & vbCrLf & vbCrLf
        Msg1L5 = Msg1L5

        IX = 0
        rtbox_Info.BackColor = Me.BackColor
        rtbox_Info.BorderStyle = BorderStyle.FixedSingle
        rtbox_Info.Clear()

        rtbox_Info.SelectionFont = New Font("Arial", 12, FontStyle.Italic Or FontStyle.Bold)
        ' Each block is inserted at the running end offset IX with an empty selection, after the
        ' font is set; IX then grows by the block's length. For example, a 30-character Msg1L1
        ' (including its two CRLFs) puts the next block at 30.
        rtbox_Info.Select(IX, 0)
        rtbox_Info.SelectedText = Msg1L1
        IX = IX + Msg1L1.Length
        rtbox_Info.SelectionFont = New Font("Arial", 10, FontStyle.Regular)
        rtbox_Info.Select(IX, 0)
        rtbox_Info.SelectedText = Msg1L2
        IX = IX + Msg1L2.Length
        rtbox_Info.SelectionFont = New Font("Arial", 10, FontStyle.Regular)
        rtbox_Info.Select(IX, 0)
        rtbox_Info.SelectedText = Msg1L3
        IX = IX + Msg1L3.Length
        rtbox_Info.SelectionFont = New Font("Arial", 10, FontStyle.Regular)
        rtbox_Info.Select(IX, 0)
        rtbox_Info.SelectedText = Msg1L4
        IX = IX + Msg1L4.Length
        ' Only the last block is shown larger, bold italic and red.
        rtbox_Info.SelectionFont = New Font("Arial", 12, FontStyle.Italic Or FontStyle.Bold)
        rtbox_Info.SelectionColor = Color.Red
        rtbox_Info.Select(IX, 0)
        rtbox_Info.SelectedText = Msg1L5

        ' These three arrays are indexed 1 to TotNumSessions, and they must exist before
        ' FindSessionStatus fills them.
        ReDim SessionPopulated(M3b.Comp.TotNumSessions())
        ReDim SessionHavePoints(M3b.Comp.TotNumSessions)
        ReDim SessionAllRacesDone(M3b.Comp.TotNumSessions)
        FindSessionStatus()

        Dim AllOk As Boolean
        ' The file name is built from the competition type and race type. For example, Type "A"
        ' and RaceType "B" give "Races_A_B.dat". The races are read into xRT.
        M3.xReadAllRaces("Races_" & M3b.Comp.Type & "_" & M3b.Comp.RaceType & ".dat", xRT, AllOk)
        ' Index 0 of Race is not counted, so a 13-element array gives 12 races.
        tmpOrgNumRaces = xRT.Race.Length - 1

        CreateSHButtons()
        InitDisabledFunctionsGroups()


        '---Create Panels
        CreatePanels()
        ' The control arrays are resized after the panels exist. Then CSCR and CHCR run once for
        ' each row from 1 to MaxUsedControlRows.
        ReDimPreserveControlsS()
        ReDimPreserveControlsH()
        DefineButtons()
        For Y = 1 To MaxUsedControlRows
            CSCR(Y)
        Next
        For Y = 1 To MaxUsedControlRows
            CHCR(Y)
        Next
        lbl_Heading.Location = New System.Drawing.Point(10, 20)
        ' Elements stack downward: the heading at Y=20, the info box 20px below it, then the
        ' button panel 20px below that.
        rtbox_Info.Location = New System.Drawing.Point(10, lbl_Heading.Location.Y + lbl_Heading.Height + 20)
        rtbox_Info.Width = 800
        rtbox_Info.Height = 165
        pnl_SHBP.Location = New System.Drawing.Point(20, rtbox_Info.Location.Y + rtbox_Info.Height + 20)
        pnl_SHBP.Width = Me.ClientRectangle.Width - 20 - 20
        RePosSHBP()

        ' The session and heat panels share one position, and ReDisplaySessionPanel shows only one
        ' of them at a time.
        pnl_Session.Location = New System.Drawing.Point(20, pnl_SHBP.Location.Y + pnl_SHBP.Height + 10)
        pnl_Heat.Location = New System.Drawing.Point(20, pnl_SHBP.Location.Y + pnl_SHBP.Height + 10)
        pnl_Session.Width = Me.ClientRectangle.Width - 20 - 20
        pnl_Heat.Width = Me.ClientRectangle.Width - 20 - 20

        ' Save and Close stack to the right of the info box with 20px gaps, and the two labels
        ' continue that column.
        btn_Save.Location = New System.Drawing.Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, rtbox_Info.Location.Y)
        btn_Save.Height = 30
        btn_Close.Location = New System.Drawing.Point(btn_Save.Location.X, btn_Save.Location.Y + btn_Save.Height + 20)
        btn_Close.Height = 30

        lbl_Session.Location = New System.Drawing.Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, btn_Close.Location.Y + btn_Close.Height + 20)
        lbl_Heat.Location = New System.Drawing.Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, lbl_Session.Location.Y + lbl_Session.Height + 10)
        ' These variables serve here only as layout numbers: a column X to the right of Save, a
        ' 250x23 button size and a 12px vertical gap. The swap button lands at Y = 70+23+12 = 105
        ' and the reverse button at 105+23+12 = 140.
        AllAheadLSize = btn_Save.Location.X + btn_Save.Width + 20
        MaxNumHeats = 250
        MaxNumLines = 23
        MaxNumRaces = 12
        modReOrder.ReOrderStartPos = 70
        ' The S and H add buttons overlap, and the panel redisplay decides which one is visible.
        btn_AddRaceS.Location = New Point(AllAheadLSize, 70)
        btn_AddRaceS.Size = New Size(MaxNumHeats, MaxNumLines)
        btn_AddRaceH.Location = New Point(AllAheadLSize, 70)
        btn_AddRaceH.Size = New Size(MaxNumHeats, MaxNumLines)


        btn_SwapFirstLastRacesH.Location = New Point(AllAheadLSize, btn_AddRaceS.Location.Y + btn_AddRaceS.Height + MaxNumRaces)
        btn_SwapFirstLastRacesH.Size = New Size(MaxNumHeats, MaxNumLines)

        btn_ReverseAllRacesH.Location = New Point(AllAheadLSize, btn_SwapFirstLastRacesH.Location.Y + btn_SwapFirstLastRacesH.Height + MaxNumRaces)
        btn_ReverseAllRacesH.Size = New Size(MaxNumHeats, MaxNumLines)

        newSpecificText(1) = "No changes can be done in a session (including semi-finals and finals) if any of its heats have been updated separately."
        ' This click comes last, after every control is built and placed; its handler draws the
        ' first session as the opening view.
        btn_Session(1).PerformClick()

        ' In auto-test mode the add buttons get fixed labels that do not depend on the language.
        If M12.tpAutoTest Then
            btn_AddRaceS.Text = "Add Race S"
            btn_AddRaceH.Text = "Add Race H"
        End If

    End Sub

    ''' <summary>
    ''' Most texts come from M15, but the race-edit button captions are fixed English strings.
    ''' </summary>
    Private Sub ApplyLanguage()
        Me.Text = M15.txtF22T101
        lbl_Heading.Text = M15.txtF22T111
        btn_Save.Text = M15.txtComT001
        btn_Close.Text = M15.txtComT002
        ButtonAddRaceText = "Add new Race"
        btn_SwapFirstLastRacesH.Text = "Swap first and last race for this Heat"
        btn_ReverseAllRacesH.Text = "Reverse all Races"
        ButtonTextDeleteRace = "Delete this Race"
        ButtonTextChangeRace = "Change this Race"
        ButtonTextMoveRaceToPos = "Move this Race to Position"
        ButtonTextCancelChangeRace = "Cancel Change Race"
        ButtonTextCancelMoveRace = "Cancel Move Race"

        gbox_HowToView.Text = M15.txtF22T121
        rbtn_SessionView.Text = M15.txtF22T122
        rbtn_HeatView.Text = M15.txtF22T123
        Msg1L1 = M15.txtF22T311
        Msg1L2a = M15.txtF22T321
        Msg1L2b = M15.txtF22T322
        Msg1L2c = M15.txtF22T323
        Msg1L3a = M15.txtF22T331
        Msg1L3b = M15.txtF22T332
        Msg1L4 = M15.txtF22T351
        Msg1L5 = M15.txtF22T361
    End Sub
    ''' <summary>
    ''' For each session, a session counts as populated if any draw entry is non-empty, and as
    ''' having points if any RRE entry is non-empty. It counts as all done only if no RRE entry is
    ''' empty. The flags start False, False and True, so a session with no heats or lines stays "all
    ''' done".
    ''' </summary>
    Private Sub FindSessionStatus()
        Dim Locn, Teamm, Avail, Lnee, Heatt, Racee As Integer
        Dim tmpSessionOK, tmpHaveSessionPoints, AtLeast1TeamHasMorePointsBefore As Boolean
        For Y = 1 To M3b.Comp.TotNumSessions
            SessionPopulated(Y) = False
            SessionHavePoints(Y) = False
            SessionAllRacesDone(Y) = True
            For Locn = 1 To M3b.ChOss.NumHeats(Y)
                For Lnee = 1 To M3b.ChOss.NumLines(Y, Locn)
                    ' In VB a string compared = Nothing is also true for "", so the two tests
                    ' accept the same values.
                    If (M3b.ChOss.Draw(Y, Locn, Lnee) = "") Or (M3b.ChOss.Draw(Y, Locn, Lnee) = Nothing) Then
                        'just leave at false
                    Else
                        SessionPopulated(Y) = True
                    End If
                    For Racee = 1 To M3b.ChOss.NumRaces(Y, Locn)
                        If (M3b.ChOss.RRE(Y, Locn, Racee, Lnee) = "" Or M3b.ChOss.RRE(Y, Locn, Racee, Lnee) = Nothing) Then
                            'no sessionhavepoints

                        Else
                            SessionHavePoints(Y) = True
                        End If
                    Next
                    For Racee = 1 To M3b.ChOss.NumRaces(Y, Locn)
                        If (M3b.ChOss.RRE(Y, Locn, Racee, Lnee) = "" Or M3b.ChOss.RRE(Y, Locn, Racee, Lnee) = Nothing) Then
                            SessionAllRacesDone(Y) = False
                        End If
                    Next
                Next Lnee
            Next Locn
        Next Y

        ' FirstNotStartedSession is the first session in 1..NumSessions with no results. If every
        ' session has some, it is NumSessions+1. For example, with 4 sessions where 1 and 2 have
        ' results, it is 3.
        FirstNotStartedSession = 0
        For Y = 1 To M3b.Comp.NumSessions
            If SessionHavePoints(Y) = False Then
                FirstNotStartedSession = Y
                Exit For
            End If
        Next Y
        If FirstNotStartedSession = 0 Then
            FirstNotStartedSession = M3b.Comp.NumSessions + 1
        End If


    End Sub
    ''' <summary>
    ''' Both panels start at (10,330) and are moved in the Load handler; their colours tell the
    ''' session and heat views apart.
    ''' </summary>
    Private Sub CreatePanels()
        Dim tmpP As Point
        tmpP = New Point(10, 330)
        pnl_Session = New Panel
        pnl_Session.Location = tmpP
        pnl_Session.BackColor = Color.Pink
        Me.Controls.Add(pnl_Session)

        pnl_Heat = New Panel
        pnl_Heat.Location = tmpP
        pnl_Heat.BackColor = Color.LightBlue
        Me.Controls.Add(pnl_Heat)
    End Sub
    ''' <summary>
    ''' The session view lists the races of heat 1 (NumRaces(cS,1)), so every row below is driven by
    ''' that heat's race list.
    ''' </summary>
    Private Sub ReDisplaySessionPanel(ByVal cS As Integer)
        Dim cH, cL, cR As Integer
        Dim tmpSessionDesc, tmpFile As String
        Dim tmpLinesConst, tmpLinesVar() As String
        Dim tmpYOffset, tmpXStartPos, tmpYStartPos As Integer
        InitDisabledFunctionsGroups()
        lbl_Session.Text = M3b.Comp.SessionDesc(cS, False, False)
        lbl_Heat.Text = ""
        If M12.tpAutoTest Then
            lbl_Session.Text = "x" & lbl_Session.Text
        End If
        pnl_Session.Visible = True
        pnl_Heat.Visible = False
        btn_Save.Enabled = True
        btn_Close.Enabled = True
        btn_AddRaceH.Visible = False
        btn_AddRaceS.Visible = True
        btn_AddRaceS.Enabled = True
        btn_SwapFirstLastRacesH.Enabled = True
        btn_ReverseAllRacesH.Enabled = True
        ' All navigation buttons are enabled first; GreyOutControls at the end can disable some of
        ' them again.
        For X = 1 To M3b.Comp.TotNumSessions
            btn_Session(X).Enabled = True
            For Y = 1 To M3b.ChOss.NumHeats(X)
                btn_Heat(X, Y).Enabled = True
            Next
        Next
        For cR = 1 To M3b.ChOss.NumRaces(cS, 1)
            pnl_RaceS(cR).Visible = True
            btn_DelRaceS(cR).Visible = True
            btn_DelRaceS(cR).Enabled = True
            ' Each row control's Name carries "session.race", so session 2, race 3 gives "2.3".
            btn_DelRaceS(cR).Name = cS & "." & cR
            btn_ChangeRaceS(cR).Visible = True
            btn_ChangeRaceS(cR).Enabled = True
            btn_ChangeRaceS(cR).Name = cS & "." & cR
            btn_MoveRaceToPosS(cR).Visible = True
            btn_MoveRaceToPosS(cR).Enabled = True
            btn_MoveRaceToPosS(cR).Name = cS & "." & cR
            ' Any edit or move still in progress is cleared: the cancel buttons, combo boxes and
            ' move label are hidden, and the name box is emptied.
            btn_CancelChangeS(cR).Name = cS & "." & cR
            btn_CancelChangeS(cR).Visible = False
            btn_CancelMoveRaceToPosS(cR).Name = cS & "." & cR
            btn_CancelMoveRaceToPosS(cR).Visible = False
            cbox_NewRaceNameS(cR).Name = cS & "." & cR
            cbox_NewRaceNameS(cR).Text = ""
            cbox_NewRaceNameS(cR).Visible = False
            cbox_NewPosNumS(cR).Name = cS & "." & cR
            cbox_NewPosNumS(cR).Visible = False
            lbl_MoveRaceToPosLeadTextS(cR).Visible = False
            lbl_RaceNameS(cR).Visible = True
            lbl_RaceNameS(cR).Enabled = True
            lbl_RaceNameS(cR).Text = M3b.ChOss.Races(cS, 1, cR)
        Next cR
        ' Rows past the race count are hidden rather than removed, so they can be reused for a
        ' session with more races.
        For cR = M3b.ChOss.NumRaces(cS, 1) + 1 To MaxUsedControlRows
            pnl_RaceS(cR).Visible = False
        Next cR

        ' The panel ends MarginYY below the bottom of the last visible row.
        pnl_Session.Height = pnl_RaceS(M3b.ChOss.NumRaces(cS, 1)).Location.Y + pnl_RaceS(M3b.ChOss.NumRaces(cS, 1)).Height + MarginYY

        For cR = 1 To M3b.ChOss.NumRaces(cS, 1)
            ' Row widths are inset by MarginYY on both sides of the panel's client width.
            pnl_RaceS(cR).Width = pnl_Session.ClientRectangle.Width - MarginYY - MarginYY
        Next cR


        GreyOutControls(cS, 1)
        ' AutoScrollPosition reads back negative but is set with positive values, hence the Abs on
        ' the stored position.
        Me.AutoScrollPosition = New System.Drawing.Point(0, System.Math.Abs(VScrollPos))

        If M12.tpAutoTest Then
            ' Screen coordinates are estimated as form location + heat panel location, plus a 22px
            ' vertical offset for Y.
            tmpYOffset = 22
            tmpXStartPos = Me.Location.X + pnl_Heat.Location.X
            tmpYStartPos = Me.Location.Y + tmpYOffset + pnl_Heat.Location.Y
            ReDim tmpLinesVar(MaxUsedControlRows - 1)

            For X = 1 To MaxUsedControlRows
                ' Each output line holds twelve 5-character fields: X, Y, width and height for the
                ' delete, change and move buttons. Left(s, n) cuts the line to where the next
                ' field starts and then appends the value plus padding. For example, X=123 yields
                ' "123  " as the first field.
                tmpLinesVar(X - 1) = Microsoft.VisualBasic.Left(tmpLinesVar(X - 1), 0) & tmpXStartPos + pnl_RaceS(X).Location.X + btn_DelRaceS(X).Location.X & "     "
                tmpLinesVar(X - 1) = Microsoft.VisualBasic.Left(tmpLinesVar(X - 1), 5) & tmpYStartPos + pnl_RaceS(X).Location.Y + btn_DelRaceS(X).Location.Y & "     "
                tmpLinesVar(X - 1) = Microsoft.VisualBasic.Left(tmpLinesVar(X - 1), 10) & btn_DelRaceS(X).Width & "     "
                tmpLinesVar(X - 1) = Microsoft.VisualBasic.Left(tmpLinesVar(X - 1), 15) & btn_DelRaceS(X).Height & "     "

                tmpLinesVar(X - 1) = Microsoft.VisualBasic.Left(tmpLinesVar(X - 1), 20) & tmpXStartPos + pnl_RaceS(X).Location.X + btn_ChangeRaceS(X).Location.X & "     "
                tmpLinesVar(X - 1) = Microsoft.VisualBasic.Left(tmpLinesVar(X - 1), 25) & tmpYStartPos + pnl_RaceS(X).Location.Y + btn_ChangeRaceS(X).Location.Y & "     "
                tmpLinesVar(X - 1) = Microsoft.VisualBasic.Left(tmpLinesVar(X - 1), 30) & btn_ChangeRaceS(X).Width & "     "
                tmpLinesVar(X - 1) = Microsoft.VisualBasic.Left(tmpLinesVar(X - 1), 35) & btn_ChangeRaceS(X).Height & "     "

                tmpLinesVar(X - 1) = Microsoft.VisualBasic.Left(tmpLinesVar(X - 1), 40) & tmpXStartPos + pnl_RaceS(X).Location.X + btn_MoveRaceToPosS(X).Location.X & "     "
                tmpLinesVar(X - 1) = Microsoft.VisualBasic.Left(tmpLinesVar(X - 1), 45) & tmpYStartPos + pnl_RaceS(X).Location.Y + btn_MoveRaceToPosS(X).Location.Y & "     "
                tmpLinesVar(X - 1) = Microsoft.VisualBasic.Left(tmpLinesVar(X - 1), 50) & btn_MoveRaceToPosS(X).Width & "     "
                tmpLinesVar(X - 1) = Microsoft.VisualBasic.Left(tmpLinesVar(X - 1), 55) & btn_MoveRaceToPosS(X).Height
            Next
            ' One line is written per control row, MaxUsedControlRows lines in all, and the file
            ' is replaced on each redisplay.
            tmpFile = "D:\AutoTestTemp\AutoHotKeyInput1.txt"
            File.WriteAllLines(tmpFile, tmpLinesVar)
        End If
    End Sub

End Class
