' Lays out and enables the print and export controls of frm_OSS. DefinePrintBoxes first places the
' session, semi-final and final label/button pairs in a row of equal-width slots, sizes each
' groupbox to fit its buttons, and stacks the groupboxes in three rows. Every positioned button
' starts disabled. ReSetCtrlButtons returns the controls to a mostly disabled state.
' EnablePrintButtons then switches controls on according to the heat index S and the Initialize
' flag. The remaining subs either do nothing or stop the application with End.
Imports BralaRa.M3b.Comp
Imports BralaRa.M4
Imports BralaRa.M12


Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each groupbox is built the same way: reset Cnt, size its buttons to W x H, give each shown
    ''' button the next slot, then widen the box to the larger of the slot span and
    ''' FindGroupboxWidth. Later groupboxes take their positions from the widths and heights of
    ''' earlier ones, so the order of the blocks matters. The result is three rows: PreRes on top;
    ''' PSS, AllResults and pnl_ChBoxes in the middle; AddHeatInfo and pnl_Buttons at the bottom.
    ''' </summary>
    Private Sub DefinePrintBoxes()
        Dim W As Integer 'width
        Dim H As Integer 'height
        Dim WSp As Integer 'width spacing
        Dim HSp As Integer 'horizontal spacing between groupboxes
        Dim VSp As Integer 'vertical spacing between groupboxes
        Dim T_LX As Integer 'Top Left Groupbox corner
        Dim T_LY As Integer
        Dim PosX As Integer 'current groupbox position
        Dim PosY As Integer
        Dim W_Ctrl As Integer 'width needed by the buttons
        Dim W_Gbox As Integer 'width needed by the groupbox
        Dim G1_H As Integer 'row 1 of 2 in a groupbox
        Dim G2_H As Integer 'row 2 of 2 in a groupbox
        ' Slot counter. Each shown item goes at X = WSp + Cnt * (W + WSp), which gives 10, 110,
        ' 210, 310 for slots 0 to 3, and then advances Cnt. The final value of Cnt sets both the
        ' Upload width and the groupbox width.
        Dim Cnt As Integer = 0
        'Sizes
        W = 90
        H = 28
        WSp = 10
        'Positions
        T_LX = 0
        T_LY = 12
        'Unit spacing
        HSp = 20
        VSp = 10
        G2_H = 60
        ' Y offset of the single button row in the lower groupboxes (30), measured inside each
        ' groupbox.
        G1_H = 30

        ' Every print button gets the 90 x 28 size here, even one that stays hidden, so the slots
        ' line up.
        btn_PrintSession1.Size = New Size(W, H)
        btn_PrintSession2.Size = New Size(W, H)
        btn_PrintSession3.Size = New Size(W, H)
        btn_PrintSession4.Size = New Size(W, H)
        btn_PrintSemiFinal.Size = New Size(W, H)
        btn_PrintFinals1.Size = New Size(W, H)
        btn_PrintFinalsAll.Size = New Size(W, H)

        ' Session labels sit at Y 30 and their buttons at Y 60 within gbox_PrintPreRes. Both stay
        ' disabled until EnablePrintButtons turns them on.
        If LastSession() >= 1 Then
            lbl_PrintSession1.Visible = True
            btn_PrintSession1.Visible = True
            lbl_PrintSession1.Enabled = False
            btn_PrintSession1.Enabled = False
            btn_Upload.Enabled = False
            lbl_PrintSession1.Text = SessionDesc(1, False, False)
            lbl_PrintSession1.Location = New Point(WSp + Cnt * (W + WSp), 30)
            btn_PrintSession1.Location = New Point(WSp + Cnt * (W + WSp), 60)
            Cnt += 1
        End If
        If LastSession() >= 2 Then
            lbl_PrintSession2.Visible = True
            btn_PrintSession2.Visible = True
            lbl_PrintSession2.Enabled = False
            btn_PrintSession2.Enabled = False
            lbl_PrintSession2.Text = SessionDesc(2, False, False)
            lbl_PrintSession2.Location = New Point(WSp + Cnt * (W + WSp), 30)
            btn_PrintSession2.Location = New Point(WSp + Cnt * (W + WSp), 60)
            Cnt += 1
        End If
        If LastSession() >= 3 Then
            lbl_PrintSession3.Visible = True
            btn_PrintSession3.Visible = True
            lbl_PrintSession3.Enabled = False
            btn_PrintSession3.Enabled = False
            lbl_PrintSession3.Text = SessionDesc(3, False, False)
            lbl_PrintSession3.Location = New Point(WSp + Cnt * (W + WSp), 30)
            btn_PrintSession3.Location = New Point(WSp + Cnt * (W + WSp), 60)
            Cnt += 1
        End If
        If LastSession() = 4 Then
            lbl_PrintSession4.Visible = True
            btn_PrintSession4.Visible = True
            lbl_PrintSession4.Enabled = False
            btn_PrintSession4.Enabled = False
            lbl_PrintSession4.Text = SessionDesc(4, False, False)
            lbl_PrintSession4.Location = New Point(WSp + Cnt * (W + WSp), 30)
            btn_PrintSession4.Location = New Point(WSp + Cnt * (W + WSp), 60)
            Cnt += 1
        End If
        ' A semi-final slot appears only when there is exactly one semi-final. Its description
        ' index follows the sessions, so NumSessions 3 gives SessionDesc(4, ...).
        If NumSemiFinals = 1 Then
            lbl_PrintSemiFinal.Visible = True
            btn_PrintSemiFinal.Visible = True
            lbl_PrintSemiFinal.Enabled = False
            btn_PrintSemiFinal.Enabled = False
            lbl_PrintSemiFinal.Text = SessionDesc(NumSessions + 1, False, False)
            lbl_PrintSemiFinal.Location = New Point(WSp + Cnt * (W + WSp), 30)
            btn_PrintSemiFinal.Location = New Point(WSp + Cnt * (W + WSp), 60)
            Cnt += 1
        End If
        ' A single final uses index NumSessions + NumSemiFinals + 1; with 3 sessions and 1
        ' semi-final that is 5.
        If NumFinals = 1 Then
            lbl_PrintFinals1.Visible = True
            btn_PrintFinals1.Visible = True
            lbl_PrintFinals1.Enabled = False
            btn_PrintFinals1.Enabled = False
            lbl_PrintFinals1.Text = SessionDesc(NumSessions + NumSemiFinals + 1, False, False)
            lbl_PrintFinals1.Location = New Point(WSp + Cnt * (W + WSp), 30)
            btn_PrintFinals1.Location = New Point(WSp + Cnt * (W + WSp), 60)
            Cnt += 1
        End If
        ' With two finals, two consecutive slots are filled: Finals1 at index NumSessions +
        ' NumSemiFinals + 1, and FinalsAll at the last index. With 3 sessions, 1 semi-final and 2
        ' finals these are 5 and 6.
        If NumFinals = 2 Then
            btn_PrintFinals1.Visible = True
            lbl_PrintFinals1.Visible = True
            btn_PrintFinals1.Enabled = False
            lbl_PrintFinals1.Enabled = False
            lbl_PrintFinals1.Text = SessionDesc(NumSessions + NumSemiFinals + 1, False, False)
            btn_PrintFinalsAll.Visible = True
            lbl_PrintFinalsAll.Visible = True
            btn_PrintFinalsAll.Enabled = False
            lbl_PrintFinalsAll.Enabled = False
            lbl_PrintFinalsAll.Text = SessionDesc(NumSessions + NumSemiFinals + NumFinals, False, False)
            lbl_PrintFinals1.Location = New Point(WSp + Cnt * (W + WSp), 30)
            btn_PrintFinals1.Location = New Point(WSp + Cnt * (W + WSp), 60)
            Cnt += 1
            lbl_PrintFinalsAll.Location = New Point(WSp + Cnt * (W + WSp), 30)
            btn_PrintFinalsAll.Location = New Point(WSp + Cnt * (W + WSp), 60)
            Cnt += 1
        End If

        ' Upload sits under the whole row. Its width Cnt * (W + WSp) - WSp ends exactly at the
        ' last button's right edge: with 4 slots the width is 390, spanning X 10 to 400, and 310 +
        ' 90 = 400.
        btn_Upload.Visible = True
        btn_Upload.Location = New Point(WSp, 100)
        btn_Upload.Size = New Size(Cnt * (W + WSp) - WSp, H)

        PosX = T_LX
        PosY = T_LY
        gbox_PrintPreRes.Location = New Point(PosX, PosY)
        ' The slot span plus a right margin of WSp, e.g. 4 slots gives 410. The wider of this and
        ' the FindGroupboxWidth result becomes the groupbox width, so the box never cuts off its
        ' buttons.
        W_Ctrl = WSp + Cnt * (W + WSp)
        W_Gbox = CInt(FindGroupboxWidth(gbox_PrintPreRes))
        If W_Ctrl > W_Gbox Then
            gbox_PrintPreRes.Width = W_Ctrl
        Else
            gbox_PrintPreRes.Width = W_Gbox
        End If

        ' Placed 10 px to the right of the PreRes box. Its Y adds the session button's offset (60)
        ' to the box top (12), giving 72 when the box is at T_LY, so it lines up with the print
        ' buttons.
        btn_PrintIndividualEndResults.Location = New Point(gbox_PrintPreRes.Location.X + gbox_PrintPreRes.Width + 10, gbox_PrintPreRes.Location.Y + btn_PrintSession1.Location.Y)

        PosX = gbox_PrintPreRes.Location.X + gbox_PrintPreRes.Width + HSp
        PosY = gbox_PrintPreRes.Location.Y

        Cnt = 0
        ' PSS groupbox: a single row at G1_H with up to three buttons. Cnt starts again at 0.
        btn_PrintPSSAll.Size = New Size(W, H)
        btn_PrintPSSSemiFinalsOnly.Size = New Size(W, H)
        btn_PrintPSSFinalsOnly.Size = New Size(W, H)

        ' "All" always takes slot 0 of this box.
        btn_PrintPSSAll.Visible = True
        btn_PrintPSSAll.Enabled = False
        btn_PrintPSSAll.Location = New Point(WSp + Cnt * (W + WSp), G1_H)
        Cnt += 1

        ' When NumSemiFinals is not 1, the semi-final button is hidden and uses no slot, so the
        ' finals button moves into slot 1.
        If NumSemiFinals = 1 Then
            btn_PrintPSSSemiFinalsOnly.Visible = True
            btn_PrintPSSSemiFinalsOnly.Enabled = False
            btn_PrintPSSSemiFinalsOnly.Location = New Point(WSp + Cnt * (W + WSp), G1_H)
            Cnt += 1
        Else
            btn_PrintPSSSemiFinalsOnly.Visible = False
        End If
        If NumFinals > 0 Then
            btn_PrintPSSFinalsOnly.Visible = True
            btn_PrintPSSFinalsOnly.Enabled = False
            btn_PrintPSSFinalsOnly.Location = New Point(WSp + Cnt * (W + WSp), G1_H)
            Cnt += 1
        Else
            btn_PrintPSSFinalsOnly.Visible = False
        End If

        PosX = T_LX
        ' Second row: the PreRes box's top (12) plus its height plus VSp (10). gbox_PrintPreRes
        ' must already be sized before this line runs.
        PosY = T_LY + Me.gbox_PrintPreRes.Height + VSp
        gbox_PrintPSS.Location = New Point(PosX, PosY)
        W_Ctrl = WSp + Cnt * (W + WSp)
        W_Gbox = CInt(FindGroupboxWidth(gbox_PrintPSS))
        If W_Ctrl > W_Gbox Then
            gbox_PrintPSS.Width = W_Ctrl
        Else
            gbox_PrintPSS.Width = W_Gbox
        End If
        '=========================================================================================
        Cnt = 0
        btn_PrintAllResultsPDF.Size = New Size(W, H)
        btn_PrintAllResultsExcel.Size = New Size(W, H)

        ' Both buttons are always shown, so Cnt ends at 2 and W_Ctrl is 10 + 2 * 100 = 210.
        btn_PrintAllResultsPDF.Visible = True
        btn_PrintAllResultsPDF.Enabled = False
        btn_PrintAllResultsPDF.Location = New Point(WSp + Cnt * (W + WSp), G1_H)
        Cnt += 1

        btn_PrintAllResultsExcel.Visible = True
        btn_PrintAllResultsExcel.Enabled = False
        btn_PrintAllResultsExcel.Location = New Point(WSp + Cnt * (W + WSp), G1_H)
        Cnt += 1

        ' Same row as PSS, HSp (20) to the right of it. This reads the PSS width that was just
        ' settled above.
        PosX = T_LX + gbox_PrintPSS.Width + HSp
        PosY = T_LY + gbox_PrintPreRes.Height + VSp

        gbox_PrintAllResults.Location = New Point(PosX, PosY)
        W_Ctrl = WSp + Cnt * (W + WSp)
        W_Gbox = CInt(FindGroupboxWidth(gbox_PrintAllResults))
        If W_Ctrl > W_Gbox Then
            gbox_PrintAllResults.Width = W_Ctrl
        Else
            gbox_PrintAllResults.Width = W_Gbox
        End If

        ' The checkbox panel continues the second row to the right of AllResults, again HSp apart.
        PosX = T_LX + gbox_PrintPSS.Width + HSp + gbox_PrintAllResults.Width + HSp
        PosY = T_LY + gbox_PrintPreRes.Height + VSp

        pnl_ChBoxes.Location = New Point(PosX, PosY)

        '=========================================================================================
        Cnt = 0
        btn_PrintAddInfoSessions.Size = New Size(W, H)
        btn_PrintAddInfoSemiFinals.Size = New Size(W, H)
        btn_PrintAddInfoFinals.Size = New Size(W, H)

        ' Follows the same slot and visibility rules as the PSS box: sessions always shown,
        ' semi-finals only for exactly one semi-final, finals only when NumFinals > 0.
        btn_PrintAddInfoSessions.Visible = True
        btn_PrintAddInfoSessions.Enabled = False
        btn_PrintAddInfoSessions.Location = New Point(WSp + Cnt * (W + WSp), G1_H)
        Cnt += 1

        If NumSemiFinals = 1 Then
            btn_PrintAddInfoSemiFinals.Visible = True
            btn_PrintAddInfoSemiFinals.Enabled = False
            btn_PrintAddInfoSemiFinals.Location = New Point(WSp + Cnt * (W + WSp), G1_H)
            Cnt += 1
        Else
            btn_PrintAddInfoSemiFinals.Visible = False
        End If
        If NumFinals > 0 Then
            btn_PrintAddInfoFinals.Visible = True
            btn_PrintAddInfoFinals.Enabled = False
            btn_PrintAddInfoFinals.Location = New Point(WSp + Cnt * (W + WSp), G1_H)
            Cnt += 1
        Else
            btn_PrintAddInfoFinals.Visible = False
        End If

        PosX = T_LX
        ' Third row: below both PreRes and PSS, each followed by VSp.
        PosY = T_LY + Me.gbox_PrintPreRes.Height + VSp + Me.gbox_PrintPSS.Height + VSp
        gbox_PrintAddHeatInfo.Location = New Point(PosX, PosY)
        W_Ctrl = WSp + Cnt * (W + WSp)
        W_Gbox = CInt(FindGroupboxWidth(gbox_PrintAddHeatInfo))
        If W_Ctrl > W_Gbox Then
            gbox_PrintAddHeatInfo.Width = W_Ctrl
        Else
            gbox_PrintAddHeatInfo.Width = W_Gbox
        End If

        '=========================================================================================
        'Switch
        PosX = T_LX + gbox_PrintAddHeatInfo.Width + HSp
        ' pnl_Buttons sits on the third row, HSp to the right of the AddHeatInfo box.
        PosY = T_LY + gbox_PrintPreRes.Height + VSp + Me.gbox_PrintPSS.Height + VSp
        pnl_Buttons.Location = New Point(PosX, PosY) 'Wenn besserer Platz anders koordinierbar.

        'Find Widest Button
        Dim M As Integer 'margin
        Dim W_Max As Integer 'width maximal
        M = 15

        ' The widest of the four captions btn_OpenHeat can show is measured, along with
        ' btn_SortHeat's caption. The button keeps the last caption set here until other code
        ' changes it.
        btn_OpenHeat.Text = "Open this Semi-Final"
        W_Max = ControlTextWidth(btn_OpenHeat)
        btn_OpenHeat.Text = "Close this Semi-Final"
        If W_Max < ControlTextWidth(btn_OpenHeat) Then W_Max = ControlTextWidth(btn_OpenHeat)
        btn_OpenHeat.Text = "Open this Final"
        If W_Max < ControlTextWidth(btn_OpenHeat) Then W_Max = ControlTextWidth(btn_OpenHeat)
        btn_OpenHeat.Text = "Close this Final"
        If W_Max < ControlTextWidth(btn_OpenHeat) Then W_Max = ControlTextWidth(btn_OpenHeat)
        If W_Max < ControlTextWidth(btn_SortHeat) Then W_Max = ControlTextWidth(btn_SortHeat)
        ' The three heat buttons get one shared width, the widest caption plus a margin M (15), so
        ' any caption fits.
        btn_OpenHeat.Width = W_Max + M
        btn_CloseHeat.Width = W_Max + M
        btn_SortHeat.Width = W_Max + M

        ' These two buttons are sized to their own caption plus M, independently of the heat
        ' buttons.
        btn_TestUpload.Width = ControlTextWidth(btn_TestUpload) + M
        btn_ConfHatColor.Width = ControlTextWidth(btn_ConfHatColor) + M

        ' Open and Close share the same spot. SortHeat's X therefore uses CloseHeat's width, which
        ' equals OpenHeat's.
        btn_OpenHeat.Location = New Point(10, 10)
        btn_CloseHeat.Location = New Point(10, 10)
        btn_SortHeat.Location = New Point(btn_CloseHeat.Location.X + btn_CloseHeat.Width + 10, 10)

        btn_TestUpload.Location = New Point(btn_SortHeat.Location.X + btn_SortHeat.Width + 10, 10)
        ' ConfHatColor goes under TestUpload at the same X, 10 px below it.
        btn_ConfHatColor.Location = New Point(btn_TestUpload.Location.X, btn_TestUpload.Location.Y + btn_TestUpload.Height + 10)

        ' The panel ends 10 px past TestUpload's right edge.
        pnl_Buttons.Width = btn_TestUpload.Location.X + btn_TestUpload.Width + 10

        'Recalculate panel width
        pnl_FormCtrl2.Width = pnl_FormCtrl.Width - pnl_FormCtrl2.Location.X - 10
    End Sub

    ''' <summary>
    ''' Returns the controls to their base state: btn_Ctrl and btn_ConfirmSemiAndFinals on, nearly
    ''' all else off. EnablePrintButtons only ever enables controls, so this must run before it to
    ''' clear whatever an earlier call left on.
    ''' </summary>
    Private Sub ReSetCtrlButtons()
        btn_Ctrl.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
        btn_ConfirmSemiAndFinals.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
        ' Both the groupbox and each of its buttons are disabled. In WinForms, children of a
        ' disabled container are also inactive, so enabling only the box later does not bring back
        ' buttons that were disabled individually.
        gbox_PrintPreRes.Enabled = False
        btn_PrintSession1.Enabled = False
        btn_PrintSession2.Enabled = False
        btn_PrintSession3.Enabled = False
        btn_PrintSession4.Enabled = False
        btn_PrintSemiFinal.Enabled = False
        btn_PrintFinals1.Enabled = False
        btn_PrintFinalsAll.Enabled = False
        btn_Upload.Enabled = False

        gbox_PrintPSS.Enabled = False
        btn_PrintPSSAll.Enabled = False
        btn_PrintPSSSemiFinalsOnly.Enabled = False
        btn_PrintPSSFinalsOnly.Enabled = False

        gbox_PrintAddHeatInfo.Enabled = False
        btn_PrintAddInfoSessions.Enabled = False
        btn_PrintAddInfoSemiFinals.Enabled = False
        btn_PrintAddInfoFinals.Enabled = False

        gbox_PrintAllResults.Enabled = False
        btn_PrintAllResultsPDF.Enabled = False
        btn_PrintAllResultsExcel.Enabled = False

        btn_CloseHeat.Enabled = False
        btn_SortHeat.Enabled = False
        btn_DeleteAll.Enabled = False
        btn_TestUpload.Enabled = False 'Wird freigegeben vom Form, wenn Funktion ausgeführt.
        btn_WriterHelp.Enabled = False
        btn_ChangeOSS.Enabled = False
        btn_ConfHatColor.Enabled = False

        ' Only the checkboxes are disabled here; pnl_ChBoxes and pnl_Buttons keep whatever state
        ' they had.
        chbox_TotalsOnly.Enabled = False
        chbox_PosMode.Enabled = False
        chbox_CountBack.Enabled = False
        chbox_AutoUploadCurHeat.Enabled = False
        chbox_AssistLiveStream.Enabled = False
        chbox_OSSTestMode.Enabled = False
        chbox_UsePP.Enabled = False

        btn_PrintIndividualEndResults.Enabled = False

    End Sub

    ''' <summary>
    ''' Which buttons are enabled depends on S, classified by isSession, isSemiFinal and isFinal.
    ''' With Initialize True no heat-specific button is enabled, only the basic entries of each
    ''' group. The routine only sets Enabled to True and never disables anything.
    ''' </summary>
    Private Sub EnablePrintButtons(ByVal S As Integer, ByVal H As Integer, ByVal Initialize As Boolean)

        btn_Ctrl.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
        gbox_PrintPreRes.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.

        ' All PreRes labels are enabled in every case, even those DefinePrintBoxes left hidden.
        lbl_PrintSession1.Enabled = True
        lbl_PrintSession2.Enabled = True
        lbl_PrintSession3.Enabled = True
        lbl_PrintSession4.Enabled = True
        lbl_PrintSemiFinal.Enabled = True
        lbl_PrintFinals1.Enabled = True
        lbl_PrintFinalsAll.Enabled = True

        If Initialize = False Then

            ' For a session the enabling is cumulative: S = 3 enables the buttons for sessions 1
            ' to 3 and Upload. An S outside 1 to 4 matches none of these blocks.
            If isSession(S) Then
                If S = 1 Then
                    gbox_PrintPreRes.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
                    btn_PrintSession1.Enabled = True
                    btn_Upload.Enabled = True
                End If
                If S = 2 Then
                    gbox_PrintPreRes.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                    btn_Upload.Enabled = True
                End If
                If S = 3 Then
                    gbox_PrintPreRes.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                    btn_PrintSession3.Enabled = True
                    btn_Upload.Enabled = True
                End If
                If S = 4 Then
                    gbox_PrintPreRes.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                    btn_PrintSession3.Enabled = True
                    btn_PrintSession4.Enabled = True
                    btn_Upload.Enabled = True
                End If
            ElseIf isSemiFinal(S) Then
                ' During a semi-final every session button up to NumSessions is enabled. The
                ' semi-final button and Upload follow.
                If NumSessions = 1 Then
                    gbox_PrintPreRes.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
                    btn_PrintSession1.Enabled = True
                End If
                If NumSessions = 2 Then
                    gbox_PrintPreRes.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                End If
                If NumSessions = 3 Then
                    gbox_PrintPreRes.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                    btn_PrintSession3.Enabled = True
                End If
                If NumSessions = 4 Then
                    gbox_PrintPreRes.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                    btn_PrintSession3.Enabled = True
                    btn_PrintSession4.Enabled = True
                End If
                btn_PrintSemiFinal.Enabled = True
                btn_Upload.Enabled = True
            ElseIf isFinal(S) Then
                ' A final enables every session button and Upload. It also enables the semi-final
                ' button whatever NumSemiFinals is; a button hidden by DefinePrintBoxes stays
                ' invisible despite being enabled.
                If NumSessions = 1 Then
                    gbox_PrintPreRes.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
                    btn_PrintSession1.Enabled = True
                End If
                If NumSessions = 2 Then
                    gbox_PrintPreRes.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                End If
                If NumSessions = 3 Then
                    gbox_PrintPreRes.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                    btn_PrintSession3.Enabled = True
                End If
                If NumSessions = 4 Then
                    gbox_PrintPreRes.Enabled = True 'Wegen Vereinfachung Konzept Klick auf die Session in cboCtrl. Alle klickbaren Sachen sollen anklickbar vorgefertigt sein.
                    btn_PrintSession1.Enabled = True
                    btn_PrintSession2.Enabled = True
                    btn_PrintSession3.Enabled = True
                    btn_PrintSession4.Enabled = True
                End If
                btn_PrintSemiFinal.Enabled = True
                btn_Upload.Enabled = True

                ' Without a double final any final enables Finals1. With a double final, the first
                ' one enables only Finals1 and the second enables both Finals1 and FinalsAll.
                If Not hasDoubleFinal() Then
                    If isFinal(S) Then btn_PrintFinals1.Enabled = True 'kann schon prnted werden, bevor upload der Heats.)
                ElseIf isFirstDblFinal(S) Then
                    If isFirstDblFinal(S) Then btn_PrintFinals1.Enabled = True
                ElseIf isSecondDblFinal(S) Then
                    btn_PrintFinals1.Enabled = True
                    btn_PrintFinalsAll.Enabled = True
                End If
            End If
            ' Checked outside the heat-type branches, so any S for which isEF is true enables this
            ' button.
            If isEF(S) Then btn_PrintIndividualEndResults.Enabled = True
        End If

        ' On Initialize only "All" is enabled, and it is also made visible.
        If Initialize = True Then
            gbox_PrintPSS.Enabled = True
            btn_PrintPSSAll.Enabled = True
            btn_PrintPSSAll.Visible = True
        ElseIf isSession(S) Then
            gbox_PrintPSS.Enabled = True
            btn_PrintPSSAll.Enabled = True
            ' Extra PSS buttons appear for a session only at the last session. With one
            ' semi-final, semi-only is enabled, and finals-only is enabled only when LowerFinals
            ' is set. Otherwise finals-only is enabled.
            If isLastSession(S) Then
                If NumSemiFinals = 1 Then
                    btn_PrintPSSSemiFinalsOnly.Enabled = True
                    If LowerFinals Then btn_PrintPSSFinalsOnly.Enabled = True
                Else 'NumSemiFinals 0, 2 or otherwise
                    btn_PrintPSSFinalsOnly.Enabled = True
                End If
            End If
        ElseIf isSemiFinal(S) Then
            gbox_PrintPSS.Enabled = True
            btn_PrintPSSAll.Enabled = True
            btn_PrintPSSSemiFinalsOnly.Enabled = True
            btn_PrintPSSFinalsOnly.Enabled = True
        ElseIf isFinal(S) Then
            gbox_PrintPSS.Enabled = True
            btn_PrintPSSAll.Enabled = True
            btn_PrintPSSSemiFinalsOnly.Enabled = True
            btn_PrintPSSFinalsOnly.Enabled = True
        End If

        gbox_PrintAllResults.Enabled = True
        ' These two conditions are complementary. Outside initialization, the last overall session
        ' enables the PDF and Excel buttons, and any other heat enables the option checkboxes
        ' instead. On Initialize neither group is enabled, only the groupbox.
        If Initialize = False AndAlso isLastOverallSession(S) Then
            btn_PrintAllResultsPDF.Enabled = True
            btn_PrintAllResultsExcel.Enabled = True
        End If
        If Initialize = False AndAlso Not isLastOverallSession(S) Then
            pnl_ChBoxes.Enabled = True
            chbox_TotalsOnly.Enabled = True
            chbox_PosMode.Enabled = True
            chbox_CountBack.Enabled = True
            chbox_AutoUploadCurHeat.Enabled = True
            chbox_AssistLiveStream.Enabled = True
            chbox_OSSTestMode.Enabled = True
        End If

        ' The AddHeatInfo box follows the same case split as the PSS box above, button for button.
        If Initialize = True Then
            gbox_PrintAddHeatInfo.Enabled = True
            btn_PrintAddInfoSessions.Enabled = True
        ElseIf isSession(S) Then
            gbox_PrintAddHeatInfo.Enabled = True
            btn_PrintAddInfoSessions.Enabled = True
            If isLastSession(S) Then
                If NumSemiFinals = 1 Then
                    btn_PrintAddInfoSemiFinals.Enabled = True
                    If LowerFinals Then btn_PrintAddInfoFinals.Enabled = True
                Else 'NumSemiFinals 0, 2 or otherwise
                    btn_PrintAddInfoFinals.Enabled = True
                End If
            End If
        ElseIf isSemiFinal(S) Then
            gbox_PrintAddHeatInfo.Enabled = True
            btn_PrintAddInfoSessions.Enabled = True
            btn_PrintAddInfoSemiFinals.Enabled = True
            btn_PrintAddInfoFinals.Enabled = True
        ElseIf isFinal(S) Then
            gbox_PrintAddHeatInfo.Enabled = True
            btn_PrintAddInfoSessions.Enabled = True
            btn_PrintAddInfoSemiFinals.Enabled = True
            btn_PrintAddInfoFinals.Enabled = True
        End If

        ' The heat-control and maintenance buttons are enabled on every call, including
        ' Initialize.
        btn_CloseHeat.Enabled = True
        btn_SortHeat.Enabled = True
        pnl_Buttons.Enabled = True

        btn_DeleteAll.Enabled = True
        btn_TestUpload.Enabled = True
        btn_ChangeOSS.Enabled = True
        btn_WriterHelp.Enabled = True
        btn_ConfHatColor.Enabled = True
    End Sub


    Private Sub InitialMsg()

    End Sub

    Private Sub RePopulateColourRiderPony(ByVal S As Integer)

    End Sub

    'OBSOLETE
    Private Sub CreateGroupboxHeatLinesFinals()
        ' A message box appears only when tpAutoTest is set. In every case the End statement that
        ' follows terminates the whole application, so a call never returns to its caller.
        If tpAutoTest Then
            MsgBox("Do not use CreateGroupboxHeatLinesFinals")
        End If
        End
    End Sub

    Private Sub btn_AddFinal_Click(sender As Object, e As EventArgs) Handles btn_AddFinal.Click
    End Sub

    Private Sub btn_GenerateOSS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_GenerateOSS.Click
        ' As in CreateGroupboxHeatLinesFinals: a message box only under tpAutoTest, then End stops
        ' the application.
        If tpAutoTest Then
            MsgBox("Do not use btn_GenerateOSS.")
        End If
        End
    End Sub

    Private Sub btn_FinaleLines_Click_OLD2(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Always shows the message box and then stops the application with End.
        MsgBox("DO NOT USE!!!")
        End
    End Sub

End Class
