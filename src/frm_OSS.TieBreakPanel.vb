' Finds tied scores in a session's ranking that straddle the boundaries between next-session
' groups, and lets the operator break each tie by assigning positions. CalculateTieBreaks walks
' the ranked points of session S, records each qualifying tied run as a group in TB_UnitID and
' TB_Pos, and persists the result with WriteTB1TB2ToClass and WriteCompFile. BuildTieBreakPanel
' then builds a scrollable panel for that result, with groups laid out side by side. Each group
' has a status label, a title, one position combo box per tied unit and a close button. Combo box
' names of the form "panel.group.line" carry the array indexes into the event handlers, which save
' a choice only while the Enter/Leave flag is set. Panels 1 and 2 share the first dimension of
' every control array, and panel 1 must be built before panel 2.
Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices.Marshal
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Imports System.Security.Cryptography
Imports System.Net.Mail


Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts controls added to the tie-break panels; every Controls.Add below increments it.
    ''' </summary>
    Dim NumAdds As Integer

#Region "Tie Breaks /Run Offs"
    ''' <summary>
    ''' Title text per (panel, group), filled by BuildTBGTitle and shown in lbl_TBG_Title.
    ''' </summary>
    Dim TB_GroupDescription(,) As String
    ''' <summary>
    ''' Chosen position text per (panel, group, line), holding "" until the operator picks a number;
    ''' it is copied into and back from the matching combo box.
    ''' </summary>
    Dim TB_Pos(,,) As String
    Dim lbl_TBG_Status(,) As Label
    Dim lbl_TBG_Title(,) As Label
    ''' <summary>
    ''' The control arrays are indexed like TB_UnitID as (panel, group, line), where panel is 1 or 2
    ''' and groups and lines start at 1, so index 0 stays empty.
    ''' </summary>
    Dim cbox_TB_Pos(,,) As ComboBox
    Dim lbl_TB_Name(,,) As Label
    Dim lbl_TB_Points(,,) As Label
    Dim btn_TieBreakOK2(,) As Button

    ''' <summary>
    ''' Indexed by panel number 1 or 2.
    ''' </summary>
    Dim btn_TieBreakPrint() As Button
    Dim lbl_TieBreak1() As Label
    Dim lbl_TieBreak2() As Label
    Dim lbl_TB_Status() As Label
    ''' <summary>
    ''' True only between Enter and Leave of a position box.
    ''' </summary>
    Dim cbox_TieBreakPosition_ExecuteCode As Boolean

    ''' <summary>
    ''' X1 and Y1 place the header labels, Z1 is their font size, and Z3 is the font size of the
    ''' group labels (combo boxes use Z3 - 4).
    ''' </summary>
    Dim X1, Y1, Z1, Z3 As Integer

    ''' <summary>
    ''' Builds the tie-break groups for panel xPanel from session S's ranking, indexed by rank X,
    ''' and writes them into the TB_ arrays. The group of each rank is the heat it feeds in session
    ''' S + 1. A run of equal points becomes a tie-break group only when it spans more than one
    ''' group and the panel rules below accept it.
    ''' </summary>
    Private Sub CalculateTieBreaks(ByVal xPanel As Integer, ByVal S As Integer)
        Dim TB_CB_SameGroup As Boolean

        Dim i As Integer
        Dim PreS, S1, X, Z As Integer
        ' The extra slot keeps the look-ahead at X + 1 in range when X reaches MaxUsedTPIs during
        ' the scan below.
        Dim TB_PS_UnitNames(M3b.Comp.MaxUsedTPIs + 1) As String
        Dim TB_PS_UnitPoints(M3b.Comp.MaxUsedTPIs + 1) As Double
        Dim TB_PS_GroupNo(M3b.Comp.MaxUsedTPIs + 1) As Integer
        Dim TB_PS_Regular(M3b.Comp.MaxUsedTPIs + 1) As Boolean
        Dim TB_PS_LastFinal(M3b.Comp.MaxUsedTPIs + 1) As Boolean
        Dim TB_PS_NumPlayers As Integer

        X = 0
        S1 = S + 1
        ' Ranks that advance to session S1 are numbered in heat order, so rank X gets the heat
        ' number it lands in. For example, two heats of 8 lines give ranks 1-8 group 1 and ranks
        ' 9-16 group 2.
        For i = 1 To M3b.Comp.OssNumHeats(S1)
            For Z = 1 To M3b.Comp.OssNumLines(S1, i)
                X = X + 1
                TB_PS_UnitNames(X) = SesPreResUnitID(S, X)
                TB_PS_UnitPoints(X) = SesPreResPoints(S, X)
                TB_PS_GroupNo(X) = i
                TB_PS_Regular(X) = True
            Next
        Next
        ' After a VB For loop ends, i is one past its limit, so every non-advancing rank gets
        ' group OssNumHeats(S1) + 1. In the example above, ranks 17 onward get group 3.
        For X = M3b.Comp.OssNumTPI(S1) + 1 To M3b.Comp.OssNumTPI(S)
            TB_PS_UnitNames(X) = SesPreResUnitID(S, X)
            TB_PS_UnitPoints(X) = SesPreResPoints(S, X)
            TB_PS_GroupNo(X) = i
            TB_PS_Regular(X) = False
        Next
        TB_PS_NumPlayers = X - 1
        ' fills in last final for the lower final
        If M3b.Comp.LowerFinals And xPanel = 1 And M3b.Comp.NumSemiFinals = 1 And S = M3b.Comp.NumSessions Then
            ' Skips the ranks that fill heats 1 and 2 of the last final, then regroups the ranks
            ' of heats 3 onward by their heat and flags them, so ties between lower finals can
            ' qualify too.
            X = M3b.Comp.OssNumLines(M3b.Comp.LastFinal, 1) + M3b.Comp.OssNumLines(M3b.Comp.LastFinal, 2)
            For i = 3 To M3b.Comp.OssNumHeats(M3b.Comp.LastFinal)
                For Z = 1 To M3b.Comp.OssNumLines(M3b.Comp.LastFinal, i)
                    X = X + 1
                    TB_PS_GroupNo(X) = i
                    TB_PS_LastFinal(X) = True
                Next
            Next
        End If
        ' For panel 2 after the last session, only the ranks that fill the upper finals count as
        ' regular; all other ranks are cleared to False first.
        If M3b.Comp.LowerFinals And xPanel = 2 And S = M3b.Comp.NumSessions + 1 Then
            X = 0
            Array.Clear(TB_PS_Regular, 0, TB_PS_Regular.Length)
            For Z = 1 To M3b.Comp.NumUpperFinals
                For i = 1 To M3b.Comp.OssNumLines(S1, Z)
                    X = X + 1
                    TB_PS_Regular(X) = True
                Next
            Next
            TB_PS_NumPlayers = X
        End If

        '========================================
        TB_NumGroups(xPanel) = 0
        ' Changing the loop counter inside the body is deliberate: after a tied run ends at PreS,
        ' Next moves X past it, so each run is handled once.
        For X = 1 To M3b.Comp.MaxUsedTPIs - 1
            If TB_PS_UnitPoints(X) = TB_PS_UnitPoints(X + 1) Then
                Z = X
                ' VB And evaluates both sides, so the points comparison also runs when X equals
                ' MaxUsedTPIs, which reads index MaxUsedTPIs + 1. Example: points 10, 8, 8, 8, 5
                ' give Z = 2 and PreS = 4, which is a run of 3.
                Do While TB_PS_UnitPoints(X) = TB_PS_UnitPoints(X + 1) And X <= M3b.Comp.MaxUsedTPIs - 1
                    X = X + 1
                Loop
                PreS = X

                ' tests if there is a possible CountBack situation here
                TB_CB_SameGroup = False


                ' A run whose first and last members share a group needs no tie-break. Otherwise
                ' the first member must be regular, or, for panel 1 with lower finals, sit in a
                ' lower final.
                If TB_PS_GroupNo(Z) <> TB_PS_GroupNo(PreS) AndAlso (TB_PS_Regular(Z) Or (M3b.Comp.LowerFinals And xPanel = 1 And TB_PS_LastFinal(Z))) Then

                    Select Case xPanel
                        Case 1
                            ' For panel 1, a run that starts among the advancing ranks and ends
                            ' among the others crosses the qualification cut. A run in which every
                            ' member is regular, spread over two heats, is not recorded.
                            If TB_PS_Regular(Z) = True And TB_PS_Regular(PreS) = False Then
                                TB_CB_SameGroup = True
                            End If
                            If M3b.Comp.LowerFinals Then
                                ' Only reachable when the first member is flagged as a lower
                                ' final, because the outer test rejects other non-regular starts.
                                If TB_PS_Regular(Z) = False Then
                                    TB_CB_SameGroup = True
                                End If
                            End If
                        Case 2
                            ' For panel 2, every run that passes the outer test becomes a group.
                            TB_CB_SameGroup = True
                        Case Else
                            MsgBox("Invalid value for xPanel: " & xPanel)
                    End Select
                End If
                If TB_CB_SameGroup Then
                    TB_NumGroups(xPanel) = TB_NumGroups(xPanel) + 1

                    ' The shared TB arrays are resized to fit the new group number and run length
                    ' before anything is written into them.
                    ReDimPreserveTBArrays(TB_NumGroups(xPanel), PreS - Z + 1)

                    TB_NumTPIinGroups(xPanel, TB_NumGroups(xPanel)) = PreS - Z + 1
                    ' Clears the whole line range of this group index, so leftovers from a longer
                    ' group built earlier at the same index cannot remain.
                    For i = 1 To TB_UnitID.GetUpperBound(2)
                        TB_UnitID(xPanel, TB_NumGroups(xPanel), i) = Nothing
                        TB_Pos(xPanel, TB_NumGroups(xPanel), i) = Nothing
                    Next
                    TB_GroupDescription(xPanel, TB_NumGroups(xPanel)) = BuildTBGTitle(xPanel, TB_PS_GroupNo(Z), TB_PS_GroupNo(PreS))

                    ' Copies the tied units in rank order. Their positions start blank, which the
                    ' panel shows as an empty combo box.
                    For i = 1 To PreS - Z + 1
                        TB_UnitID(xPanel, TB_NumGroups(xPanel), i) = TB_PS_UnitNames(Z - 1 + i)
                        TB_Pos(xPanel, TB_NumGroups(xPanel), i) = ""
                    Next
                End If
            Else
                ' Do not copy as this entry has no Tie Break
            End If
        Next

        ' With no groups, any old panel for xPanel is disposed so that stale choices no longer
        ' show.
        If TB_NumGroups(xPanel) = 0 Then
            TB_Exists(xPanel) = False
            If pnl_TB(xPanel) IsNot Nothing Then pnl_TB(xPanel).Dispose()
        Else
            TB_Exists(xPanel) = True
            Dim NewMsg As String
            Dim NewIPmsg1, NewIPmsg2 As String

            NewMsg = "There is a Tie Break / Run Off."
            NewIPmsg1 = "Tie Break / Run Off!"
            NewIPmsg2 = "Please fill in the correct sequence or if Count Back is active they will be filled in automatically."
            MsgBox(NewMsg & vbNewLine & vbNewLine & NewIPmsg2, vbInformation, NewIPmsg1)

        End If
        ' The groups are stored and the competition file is saved even when none were found, so a
        ' cleared result is persisted too.
        WriteTB1TB2ToClass()
        M3.WriteCompFile(M12.sp_CompFileName)
    End Sub

    ''' <summary>
    ''' Creates the panel for xPanel from the groups recorded by CalculateTieBreaks. At least one
    ''' group must exist, because the print button is placed relative to group 1's close button.
    ''' Controls are created in a first pass and positioned in a second pass, after the label widths
    ''' are known.
    ''' </summary>
    Private Sub BuildTieBreakPanel(ByVal xPanel As Integer)
        Dim X As Int32
        Dim i As Int32
        Dim Z2 As Int32

        Dim SesPanelLeft As Int32 = 50
        Dim SesPanelBottom As Int32
        Dim SesPanelSpacer As Int32 = 20

        ' The layout runs left to right: combo box column, names column, then points column, each
        ' separated by SesPanelSpacer.
        Dim RankLeft As Int32 = SesPanelSpacer
        Dim RankWidth As Int32 = 40
        Dim NameLeft As Int32 = RankLeft + RankWidth + SesPanelSpacer
        Dim NameWidth As Int32 = 120
        Dim PointsLeft As Int32 = NameLeft + NameWidth + SesPanelSpacer
        Dim PointsWidth As Int32 = 30
        Dim TBSesPanelRight As Int32 = PointsLeft + PointsWidth + SesPanelSpacer
        Dim CB1top As Int32 = 100
        Dim GroupXShift As Int32 = 80
        Dim GroupSpacerY As Int32 = 30

        Dim Verband As Int32
        Dim Y As Int32
        Dim Zz As Int32
        Dim GroupBottom As Int32

        ' Per-group column widths, filled in while the controls are created and used for
        ' positioning afterwards.
        Dim TB_Rank_X_Shift(TB_NumGroups(xPanel)) As Int32
        Dim TB_Name_X_Shift(TB_NumGroups(xPanel)) As Int32
        Dim TB_Points_X_Shift(TB_NumGroups(xPanel)) As Int32
        Dim TB_Group_X_Shift(TB_NumGroups(xPanel)) As Int32

        Dim TmaxP As Int32 = 0
        Dim TmaxQ As Int32 = 0

        Dim TmaxPr3 As Int32 = 0
        Dim TmaxQr3 As Int32 = 0

        Dim TmaxPs3 As Int32 = 0
        Dim TmaxQs3 As Int32 = 0

        ' The array sizes always start from panel 1's group count and largest group size, because
        ' the panel-1 controls must still fit when panel 2 is built.
        TmaxP = TB_NumGroups(1)
        For X = 1 To TmaxP
            If TmaxQ < TB_NumTPIinGroups(1, X) Then TmaxQ = TB_NumTPIinGroups(1, X)
        Next

        ' Retrieve the Gesamttableau and renumber
        '=========================================================================================
        If xPanel = 1 Then
            ' ReDim without Preserve reallocates both panel rows, so building panel 1 drops any
            ' panel-2 controls; panel 2 must be built afterwards.
            ReDim lbl_TBG_Status(2, TmaxP)
            ReDim lbl_TBG_Title(2, TmaxP)

            ReDim cbox_TB_Pos(2, TmaxP, TmaxQ)
            ReDim lbl_TB_Name(2, TmaxP, TmaxQ)
            ReDim lbl_TB_Points(2, TmaxP, TmaxQ)
            ReDim btn_TieBreakOK2(2, TmaxP)
        End If

        If xPanel = 2 Then
            Dim Tableau1() As Label
            Dim Tableau2() As Label
            Dim cbox_TB_Pos3(,) As ComboBox
            Dim lbl_TB_Name3(,) As Label
            Dim lbl_TB_Points3(,) As Label
            Dim btn_TieBreakOK3() As Button

            ' ReDim Preserve can only grow the last dimension, so the panel-1 controls are copied
            ' out, the arrays are enlarged in the group and line dimensions, and the controls are
            ' copied back.
            ReDim Tableau1(TmaxP)
            ReDim Tableau2(TmaxP)
            ReDim cbox_TB_Pos3(TmaxP, TmaxQ)
            ReDim lbl_TB_Name3(TmaxP, TmaxQ)
            ReDim lbl_TB_Points3(TmaxP, TmaxQ)
            ReDim btn_TieBreakOK3(TmaxP)
            For X = 1 To TmaxP
                Tableau1(X) = lbl_TBG_Status(1, X)
                For Y = 1 To TmaxQ
                    cbox_TB_Pos3(X, Y) = cbox_TB_Pos(1, X, Y)
                    lbl_TB_Name3(X, Y) = lbl_TB_Name(1, X, Y)
                    lbl_TB_Points3(X, Y) = lbl_TB_Points(1, X, Y)
                Next
                btn_TieBreakOK3(X) = btn_TieBreakOK2(1, X)
            Next

            TmaxQr3 = TB_NumGroups(2)
            ' The new bounds are the larger of the panel-1 and panel-2 group counts and group
            ' sizes.
            If TmaxP > TmaxQr3 Then TmaxPs3 = TmaxP Else TmaxPs3 = TmaxQr3
            For X = 1 To TmaxQr3
                If TmaxPr3 < TB_NumTPIinGroups(2, X) Then TmaxPr3 = TB_NumTPIinGroups(2, X)
            Next
            If TmaxQ > TmaxPr3 Then TmaxQs3 = TmaxQ Else TmaxQs3 = TmaxPr3

            ReDim lbl_TBG_Status(2, TmaxPs3)
            ReDim lbl_TBG_Title(2, TmaxPs3)

            ReDim cbox_TB_Pos(2, TmaxPs3, TmaxQs3)
            ReDim lbl_TB_Name(2, TmaxPs3, TmaxQs3)
            ReDim lbl_TB_Points(2, TmaxPs3, TmaxQs3)
            ReDim btn_TieBreakOK2(2, TmaxPs3)

            For X = 1 To TmaxP
                lbl_TBG_Status(1, X) = Tableau1(X)
                For Y = 1 To TmaxQ
                    cbox_TB_Pos(1, X, Y) = cbox_TB_Pos3(X, Y)
                    lbl_TB_Name(1, X, Y) = lbl_TB_Name3(X, Y)
                    lbl_TB_Points(1, X, Y) = lbl_TB_Points3(X, Y)
                Next
                btn_TieBreakOK2(1, X) = btn_TieBreakOK3(X)
            Next

        End If

        '===================================================================='====

        If pnl_TB(xPanel) IsNot Nothing Then pnl_TB(xPanel).Dispose()
        ' The old panel is disposed first, so rebuilding replaces it instead of stacking a second
        ' panel in pnl_FormData.
        pnl_TB(xPanel) = New Panel
        pnl_TB(xPanel).AutoScroll = True
        AddHandler pnl_TB(xPanel).Click, AddressOf Handler_pnl_TB_Click
        AddHandler pnl_TB(xPanel).Scroll, AddressOf Handler_pnl_TB_Scroll
        pnl_FormData.Controls.Add(pnl_TB(xPanel))
        RePositionTBPanel(xPanel)
        ' The panel is created hidden, and other code decides when to show it.
        pnl_TB(xPanel).Visible = False

        ' ================ initiates tie break panel controls ==========================================================================
        lbl_TieBreak1(xPanel) = New Label
        lbl_TieBreak1(xPanel).Text = "Tie Break / Run Off"
        lbl_TieBreak1(xPanel).Location = New System.Drawing.Point(10, 10)
        pnl_TB(xPanel).Controls.Add(lbl_TieBreak1(xPanel))
        NumAdds = NumAdds + 1

        lbl_TieBreak2(xPanel) = New Label
        lbl_TieBreak2(xPanel).Text = "Tie Break / Run Off"
        lbl_TieBreak2(xPanel).Location = New System.Drawing.Point(10, 10)
        pnl_TB(xPanel).Controls.Add(lbl_TieBreak2(xPanel))
        NumAdds = NumAdds + 1

        lbl_TB_Status(xPanel) = New Label
        lbl_TB_Status(xPanel).Location = New System.Drawing.Point(10, 10)
        pnl_TB(xPanel).Controls.Add(lbl_TB_Status(xPanel))
        NumAdds = NumAdds + 1

        btn_TieBreakPrint(xPanel) = New Button
        btn_TieBreakPrint(xPanel).Location = New System.Drawing.Point(10, 10)
        btn_TieBreakPrint(xPanel).Text = "Print_TB"
        ' The Name holds only the panel number, which the print handler reads back.
        btn_TieBreakPrint(xPanel).Name = xPanel
        AddHandler btn_TieBreakPrint(xPanel).Click, AddressOf Handler_btn_TieBreakPrint
        pnl_TB(xPanel).Controls.Add(btn_TieBreakPrint(xPanel))
        NumAdds = NumAdds + 1
        ' The print button stays visible only in automatic-test mode.
        If Not (tpAutoTest) Then btn_TieBreakPrint(xPanel).Visible = False

        Zz = 0
        ' Zz is the session column passed to OssGTorTotal for the points shown: the last session
        ' for panel 1, and the last semi-final for panel 2.
        If xPanel = 1 Then Zz = M3b.Comp.NumSessions
        If xPanel = 2 Then Zz = M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals

        For i = 1 To TB_NumGroups(xPanel)

            lbl_TBG_Status(xPanel, i) = New Label
            lbl_TBG_Status(xPanel, i).AutoSize = True
            ' Status text and colour come from the group's processed flag, and the same flag
            ' disables a closed group's boxes and button below.
            lbl_TBG_Status(xPanel, i).Text = GetTBGStatus(TB_Processed(xPanel, i))
            lbl_TBG_Status(xPanel, i).ForeColor = GetTBGStatusForeColor(TB_Processed(xPanel, i))
            lbl_TBG_Status(xPanel, i).Font = New Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            pnl_TB(xPanel).Controls.Add(lbl_TBG_Status(xPanel, i))
            NumAdds = NumAdds + 1

            lbl_TBG_Title(xPanel, i) = New Label
            lbl_TBG_Title(xPanel, i).AutoSize = True
            lbl_TBG_Title(xPanel, i).Text = TB_GroupDescription(xPanel, i)
            lbl_TBG_Title(xPanel, i).Font = New Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            pnl_TB(xPanel).Controls.Add(lbl_TBG_Title(xPanel, i))
            NumAdds = NumAdds + 1

            Y = 0
            For Verband = 1 To TB_NumTPIinGroups(xPanel, i)
                Y = Y + 1

                cbox_TB_Pos(xPanel, i, Verband) = New ComboBox
                ' The handler splits this name on "." to recover the panel, group and line
                ' indexes, so the format must stay as it is.
                cbox_TB_Pos(xPanel, i, Verband).Name = xPanel & "." & i & "." & Verband
                cbox_TB_Pos(xPanel, i, Verband).Width = RankWidth
                cbox_TB_Pos(xPanel, i, Verband).DropDownStyle = ComboBoxStyle.DropDownList
                cbox_TB_Pos(xPanel, i, Verband).Font = New Font("Arial", Z3 - 4, FontStyle.Bold Or FontStyle.Italic)
                pnl_TB(xPanel).Controls.Add(cbox_TB_Pos(xPanel, i, Verband))
                NumAdds = NumAdds + 1
                cbox_TB_Pos(xPanel, i, Verband).Enabled = Not (TB_Processed(xPanel, i))
                TB_Rank_X_Shift(i) = RankWidth

                AddHandler cbox_TB_Pos(xPanel, i, Verband).SelectedIndexChanged, AddressOf Handler_cbox_TieBreakPosition_SelectedIndexChanged
                AddHandler cbox_TB_Pos(xPanel, i, Verband).Enter, AddressOf Handler_cbox_TieBreakPosition_GotFocus
                AddHandler cbox_TB_Pos(xPanel, i, Verband).Leave, AddressOf Handler_cbox_TieBreakPosition_LostFocus

                ' Items are a blank entry followed by 1 to n for a group of n units. Blank lets
                ' the operator leave a position unset.
                cbox_TB_Pos(xPanel, i, Verband).Items.Add("".ToString)
                For Z2 = 1 To TB_NumTPIinGroups(xPanel, i)
                    cbox_TB_Pos(xPanel, i, Verband).Items.Add(Z2.ToString)
                Next
                ' Setting Text selects the matching item and can raise SelectedIndexChanged, but
                ' the handler ignores it because no box has focus yet.
                cbox_TB_Pos(xPanel, i, Verband).Text = TB_Pos(xPanel, i, Verband)
                ' In test mode the boxes accept typed input with autocompletion, and the extra
                ' Leave handler rejects any text not in the list.
                If tpAutoTest Then
                    AddHandler cbox_TB_Pos(xPanel, i, Verband).Leave, AddressOf Handler_cbox_TieBreakPosition_Leave
                    cbox_TB_Pos(xPanel, i, Verband).AutoCompleteSource = AutoCompleteSource.ListItems
                    cbox_TB_Pos(xPanel, i, Verband).DropDownStyle = ComboBoxStyle.DropDown
                    cbox_TB_Pos(xPanel, i, Verband).AutoCompleteMode = AutoCompleteMode.Append
                End If

                lbl_TB_Name(xPanel, i, Verband) = New Label
                lbl_TB_Name(xPanel, i, Verband).AutoSize = True
                lbl_TB_Name(xPanel, i, Verband).Text = M3b.Comp.UnitName(TB_UnitID(xPanel, i, Verband))
                lbl_TB_Name(xPanel, i, Verband).Font = New Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
                pnl_TB(xPanel).Controls.Add(lbl_TB_Name(xPanel, i, Verband))
                NumAdds = NumAdds + 1
                ' Records the widest name in the group, so the points column clears every name.
                If TB_Name_X_Shift(i) < lbl_TB_Name(xPanel, i, Verband).Width Then TB_Name_X_Shift(i) = lbl_TB_Name(xPanel, i, Verband).Width

                lbl_TB_Points(xPanel, i, Verband) = New Label
                lbl_TB_Points(xPanel, i, Verband).AutoSize = True
                lbl_TB_Points(xPanel, i, Verband).Text = M3b.Comp.OssGTorTotal(TB_UnitID(xPanel, i, Verband), Zz)
                lbl_TB_Points(xPanel, i, Verband).Font = New Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
                pnl_TB(xPanel).Controls.Add(lbl_TB_Points(xPanel, i, Verband))
                NumAdds = NumAdds + 1
                If TB_Points_X_Shift(i) < lbl_TB_Points(xPanel, i, Verband).Width Then TB_Points_X_Shift(i) = lbl_TB_Points(xPanel, i, Verband).Width

                ' n + 1 shows the blank entry and all n positions without a scrollbar.
                cbox_TB_Pos(xPanel, i, Verband).MaxDropDownItems = TB_NumTPIinGroups(xPanel, i) + 1

            Next

            btn_TieBreakOK2(xPanel, i) = New Button
            btn_TieBreakOK2(xPanel, i).Location = New System.Drawing.Point(10, 10)
            btn_TieBreakOK2(xPanel, i).AutoSize = True
            btn_TieBreakOK2(xPanel, i).Text = Regex.Unescape("Close this TB group")
            If tpAutoTest Then btn_TieBreakOK2(xPanel, i).Text += " " & i
            ' The Name "panel.group" identifies the group for Handler_btn_TieBreakOK2.
            btn_TieBreakOK2(xPanel, i).Name = xPanel & "." & i
            AddHandler btn_TieBreakOK2(xPanel, i).Click, AddressOf Handler_btn_TieBreakOK2
            pnl_TB(xPanel).Controls.Add(btn_TieBreakOK2(xPanel, i))
            NumAdds = NumAdds + 1
            btn_TieBreakOK2(xPanel, i).Enabled = Not (TB_Processed(xPanel, i))


        Next

        ' Running horizontal offset that puts each group to the right of the one before it.
        Dim TB_CB_Name_Points1_X_ShiftBackP As Int32 = 0

        For i = 1 To TB_NumGroups(xPanel)

            ' The status label sits at y 65 and the title at y 90, above the first row.
            lbl_TBG_Status(xPanel, i).Location = New Point(RankLeft + TB_CB_Name_Points1_X_ShiftBackP, CB1top - 35)
            lbl_TBG_Title(xPanel, i).Location = New Point(RankLeft + TB_CB_Name_Points1_X_ShiftBackP, CB1top - 10)

            Y = 0
            GroupBottom = 0

            ' Sets the Name Position for Names in Group Number
            NameLeft = RankLeft + TB_Rank_X_Shift(i) + SesPanelSpacer

            ' Sets the Name Position for Points in Group Number
            PointsLeft = NameLeft + TB_Name_X_Shift(i) + SesPanelSpacer

            For Verband = 1 To TB_NumTPIinGroups(xPanel, i)
                Y = Y + 1

                ' Row Y sits at 100 + Y * 30, so the first row is at 130, and a group of 3 ends at
                ' 190 with its close button at 235.
                cbox_TB_Pos(xPanel, i, Verband).Location = New Point(RankLeft + TB_CB_Name_Points1_X_ShiftBackP, CB1top + Y * GroupSpacerY)
                lbl_TB_Name(xPanel, i, Verband).Location = New Point(NameLeft + TB_CB_Name_Points1_X_ShiftBackP, CB1top + Y * GroupSpacerY)
                lbl_TB_Points(xPanel, i, Verband).Location = New Point(PointsLeft + TB_CB_Name_Points1_X_ShiftBackP, CB1top + Y * GroupSpacerY)

                If SesPanelBottom < CB1top + Y * GroupSpacerY Then SesPanelBottom = CB1top + Y * GroupSpacerY
                If GroupBottom < CB1top + Y * GroupSpacerY Then GroupBottom = CB1top + Y * GroupSpacerY

            Next

            ' Sets the Button Position
            btn_TieBreakOK2(xPanel, i).Location = New Point(RankLeft + TB_CB_Name_Points1_X_ShiftBackP, GroupBottom + CInt(1.5 * GroupSpacerY))
            ' With the default widths and a widest name of 100 px, PointsLeft is 200, so the
            ' offset grows by 200 + 30 + 20 = 250 and the next group's boxes start at x 270.
            TB_CB_Name_Points1_X_ShiftBackP = TB_CB_Name_Points1_X_ShiftBackP + PointsLeft + TB_Points_X_Shift(i) + SesPanelSpacer

        Next

        ' Positiones Print Button
        btn_TieBreakPrint(xPanel).Location = New Point(btn_TieBreakOK2(xPanel, 1).Location.X, btn_TieBreakOK2(xPanel, 1).Location.Y + 50)
        ' ==========================================================================
        ' Sets the Label Position
        ' ===================================================================
        lbl_TieBreak1(xPanel).Location = New System.Drawing.Point(X1, Y1)
        ' The header labels are positioned only after the panel exists and has been placed by
        ' RePositionTBPanel, because they depend on its width.
        lbl_TieBreak1(xPanel).AutoSize = True
        lbl_TieBreak1(xPanel).Font = New Font("Arial", Z1, FontStyle.Bold Or FontStyle.Italic)

        lbl_TieBreak2(xPanel).AutoSize = True
        lbl_TieBreak2(xPanel).Font = New Font("Arial", Z1, FontStyle.Bold Or FontStyle.Italic)
        ' Both headers carry the same text and font, so lbl_TieBreak1's width is used to
        ' right-align lbl_TieBreak2 at the same inset X1.
        lbl_TieBreak2(xPanel).Location = New System.Drawing.Point(pnl_TB(xPanel).Width - lbl_TieBreak1(xPanel).Width - X1, Y1)

        lbl_TB_Status(xPanel).AutoSize = True
        lbl_TB_Status(xPanel).Font = New Font("Arial", Z1, FontStyle.Bold Or FontStyle.Italic)
        ' The status label is placed at half the right header's x position.
        lbl_TB_Status(xPanel).Location = New System.Drawing.Point(CInt((pnl_TB(xPanel).Width - lbl_TieBreak1(xPanel).Width - X1) / 2), Y1)

        ' In automatic-test mode the new panel is printed right away.
        If tpAutoTest Then PrintTieBreakPanel(xPanel, False)
    End Sub

    ''' <summary>
    ''' Returns the line index at which TpiName appears in group TBgroup of xPanel's name array, or
    ''' the last such index when it appears more than once. FoundError is set when a match is found,
    ''' so the message shows only when no entry matches, and 0 is then returned.
    ''' </summary>
    Private Function FindOrgNameNum(ByVal xPanel As Integer, ByVal TBgroup As Integer, ByVal TpiName As String,
                                     ByVal OrgUnsortedNames(,,) As String) As Integer
        Dim n As Integer
        Dim i As Integer = 0
        Dim FoundError As Boolean = False
        For i = 1 To OrgUnsortedNames.GetUpperBound(2)
            If TpiName = OrgUnsortedNames(xPanel, TBgroup, i) Then
                n = i
                FoundError = True
            End If
        Next
        If FoundError = False Then MsgBox("Internal Error 02 in CountBack validation loops!")
        Return n
    End Function

    ''' <summary>
    ''' Used only in test mode, where the boxes accept typed text.
    ''' </summary>
    Private Sub Handler_cbox_TieBreakPosition_Leave(ByVal Sender As Object, ByVal e As EventArgs)
        If Not tpAutoTest Then Exit Sub

        Dim NewName As String
        Dim ErrMsg1, ErrMsg2, ErrMsg3 As String

        Dim ListEntry As String
        Dim ListTest As String = CType(Sender, ComboBox).Text
        ' Any text that matches a list entry, including the blank entry, is accepted silently.
        For Each ListEntry In CType(Sender, ComboBox).Items
            If ListTest = ListEntry Then Exit Sub
        Next
        If ListTest = "" Then Exit Sub
        NewName = CType(Sender, ComboBox).Name
        ErrMsg3 = "ComboBox Input Error!"
        ErrMsg1 = "Illigal value " & ListTest & " entered for ComboBox " & NewName & "." & vbNewLine & vbNewLine
        ErrMsg2 = "SyveVel will exit!"
        ' After the message, the End statement stops the whole application at once.
        MsgBox(ErrMsg1 & ErrMsg2, vbCritical, ErrMsg3)
        End
    End Sub
    ''' <summary>
    ''' Validates and saves one position choice. The indexes come from the sender's name, so one
    ''' handler serves every box on both panels.
    ''' </summary>
    Private Sub Handler_cbox_TieBreakPosition_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)
        ' Setting Text while building the panel also raises this event. The flag is only set while
        ' a position box is the active control, so only operator choices are checked and saved.
        If cbox_TieBreakPosition_ExecuteCode Then

            ' The name has the form "panel.group.line", which BuildTieBreakPanel sets.
            Dim A() As String = CType(Sender, ComboBox).Name.Split(".")
            Dim xPanel As Integer = CInt(A(0))
            Dim TBgroup As Integer = CInt(A(1))
            Dim Tlines As Integer = CInt(A(2))
            Dim TposNew As Integer
            If cbox_TB_Pos(xPanel, TBgroup, Tlines).Text <> "" Then
                TposNew = CInt(cbox_TB_Pos(xPanel, TBgroup, Tlines).Text)
                For x = 1 To TB_NumTPIinGroups(xPanel, TBgroup)
                    If x <> Tlines And TposNew = CInt(Val(cbox_TB_Pos(xPanel, TBgroup, x).Text)) Then
                        ' Clearing the box makes the stored position below blank instead of a
                        ' duplicate.
                        cbox_TB_Pos(xPanel, TBgroup, Tlines).Text = ""
                        MsgBox("The position " & TposNew & " is already in use!")
                    End If
                Next
            End If
            ' The stored text mirrors the box, and blank is allowed.
            TB_Pos(xPanel, TBgroup, Tlines) = cbox_TB_Pos(xPanel, TBgroup, Tlines).Text

            ' Every accepted choice is passed to RegistrateTBUserInput, stored and written to the
            ' competition file at once.
            RegistrateTBUserInput(xPanel)
            WriteTB1TB2ToClass()

            M3.WriteCompFile(M12.sp_CompFileName)
        End If

    End Sub
    ''' <summary>
    ''' Attached to Enter, so the flag turns on only when the operator enters a position box.
    ''' </summary>
    Private Sub Handler_cbox_TieBreakPosition_GotFocus(ByVal Sender As Object, ByVal e As EventArgs)
        cbox_TieBreakPosition_ExecuteCode = True
    End Sub
    ''' <summary>
    ''' Attached to Leave, which turns the flag off again, so later programmatic changes are
    ''' ignored.
    ''' </summary>
    Private Sub Handler_cbox_TieBreakPosition_LostFocus(ByVal Sender As Object, ByVal e As EventArgs)
        cbox_TieBreakPosition_ExecuteCode = False
    End Sub

    Private Sub Handler_btn_TieBreakOK(ByVal Sender As Object, ByVal e As EventArgs)
        MsgBox("Do Not Use!")
        ' Under Option Strict Off the button Name converts implicitly to the panel number, so the
        ' Name must hold only digits.
        Dim xPanel As Integer = CType(Sender, Button).Name
        ProcessTieBreakOK(xPanel)
    End Sub

#End Region


End Class
