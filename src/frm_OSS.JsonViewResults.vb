' Builds JSON test exports of the competition results and opens a results presentation dialog for
' the heat on screen. It also moves keyboard focus to the next empty entry box, shows or hides
' race sums, and copies tie-break panel state into the competition object. CreateJSON walks every
' session and heat in nested loops, and NumExtraColumns and NamesExtraColumns give it the count
' and labels of each heat's summary columns so they line up with the summary values it writes.
' ViewResults passes the scores of the last fully entered race to frm_Pres, then calls
' PosFirstFree to put the cursor back on the first open box. All of this reads and writes the
' shared M3b.Comp object, indexed from 1 by session, heat, race and line.
Imports GemBox.Spreadsheet
Imports System.Drawing.Drawing2D
Imports System.IO
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form


    ' Local Variables
    Private HideSums As Boolean
    ''' <summary>
    ''' Final letters in reverse order, filled by ReCreateFinalLetters, so the last heat gets A.
    ''' </summary>
    Private FinalLetterR() As String

    ' Tie Break Variables
    Private TB_StartLowestFinal(,) As String

    ' TB Controls

    ' Controls
    Private lbl_HeatHeading1 As Label
    Private lbl_HeatHeading2 As Label
    ''' <summary>
    ''' Label that PosFirstFree gives focus to when no race entry box should be selected.
    ''' </summary>
    Private lbl_HS As System.Windows.Forms.Label

#Region " JSON Writing routine "

    ' ====================================================
    ' Write the Sport File in JSON format
    Private Sub CreateJSON(ByVal IncludePoints As Boolean)

        Dim doubleQuote As String = ControlChars.Quote
        Dim Comma As String = ","
        Dim S As Integer
        Dim H As Integer
        Dim R As Integer
        Dim L As Integer
        Dim NameAll As String
        Dim LastLine As Boolean
        Dim H_Text_Num As String
        Dim R_Text_Num As String
        Dim L_Text_Num As String
        Dim NS As Integer
        Dim NumLines As String
        Dim NumRaces As String

        ' Nothing is written unless the tpAutoTest flag is set, and the output file name depends
        ' on the IncludePoints mode.
        If M12.tpAutoTest = False Then Return

        ' Sessions, semifinals and finals are numbered in one run from 1 to NS, so every loop
        ' below covers all three kinds.
        NS = M3b.Comp.NumSessions + M3b.Comp.NumSemiFinals + M3b.Comp.NumFinals

        Dim Ftext As String
        If IncludePoints = False Then
            Ftext = "scoresheets2.json"
        Else
            Ftext = "detailedresults2.json"
        End If
        ' Every value is written as a quoted string, and every entry ends with a comma except the
        ' last one in the object. Which entry is last depends on IncludePoints: it is the final T
        ' entry without points and the final S entry with them.
        Using sw As StreamWriter = New StreamWriter("D:\Testing\Temp\JSON2\" & Ftext)
            sw.WriteLine("{")
            sw.WriteLine(doubleQuote & "NS" & doubleQuote & " : " & doubleQuote & NS & doubleQuote & Comma)

            ' NH lists the heat count of each session in order, e.g. three sessions with 4, 4 and
            ' 2 heats give "4,4,2".
            NumLines = CStr(M3b.Comp.OssNumHeats(1))
            For S = 2 To NS
                NumLines = NumLines & Comma & CStr(M3b.Comp.OssNumHeats(S))
            Next S
            sw.WriteLine(doubleQuote & "NH" & doubleQuote & " : " & doubleQuote & NumLines & doubleQuote & Comma)

            ' The list is seeded with session 1 heat 1, and that pair is skipped in the loop, so
            ' values are joined with commas and no leading comma. If heats (1,1), (1,2) and (2,1)
            ' hold 3, 3 and 2 races, NR becomes "3,3,2". The NL and NC lists below use the same
            ' pattern.
            NumRaces = CStr(M3b.Comp.OsxNumRaces(1, 1))
            For S = 1 To NS
                For H = 1 To M3b.Comp.OssNumHeats(S)
                    If Not ((S = 1) And (H = 1)) Then
                        NumRaces = NumRaces & Comma & CStr(M3b.Comp.OsxNumRaces(S, H))
                    End If
                Next
            Next S
            sw.WriteLine(doubleQuote & "NR" & doubleQuote & " : " & doubleQuote & NumRaces & doubleQuote & Comma)

            NumLines = CStr(M3b.Comp.OssNumLines(1, 1))
            For S = 1 To NS
                For H = 1 To M3b.Comp.OssNumHeats(S)
                    If Not ((S = 1) And (H = 1)) Then
                        NumLines = NumLines & Comma & CStr(M3b.Comp.OssNumLines(S, H))
                    End If
                Next
            Next S
            sw.WriteLine(doubleQuote & "NL" & doubleQuote & " : " & doubleQuote & NumLines & doubleQuote & Comma)

            If IncludePoints = True Then
                ' NC gives each heat's summary column count so a reader can split that heat's S
                ' entry into blocks.
                NumLines = NumExtraColumns(1, 1)
                For S = 1 To NS
                    For H = 1 To M3b.Comp.OssNumHeats(S)
                        If Not ((S = 1) And (H = 1)) Then
                            NumLines = NumLines & Comma & NumExtraColumns(S, H)
                        End If
                    Next
                Next S
                sw.WriteLine(doubleQuote & "NC" & doubleQuote & " : " & doubleQuote & NumLines & doubleQuote & Comma)
            End If

            ' Heat keys are H, then the unpadded session number, then a two-digit heat, e.g.
            ' session 2 heat 5 gives "H205". Numbers of 10 or more are written as they are.
            For S = 1 To NS
                For H = 1 To M3b.Comp.OssNumHeats(S)
                    If H < 10 Then
                        H_Text_Num = "0" + CStr(H)
                    Else
                        H_Text_Num = CStr(H)
                    End If
                    NameAll = M3b.Comp.HeatDesc(S, H, M3b.Comp.OssNumHeats(S), True, True, True, False)
                    sw.WriteLine(doubleQuote & "H" & CStr(S) & H_Text_Num & doubleQuote & " : " & doubleQuote & NameAll & doubleQuote & Comma)
                Next H
            Next S

            For S = 1 To NS
                For H = 1 To M3b.Comp.OssNumHeats(S)
                    If H < 10 Then
                        H_Text_Num = "0" + CStr(H)
                    Else
                        H_Text_Num = CStr(H)
                    End If
                    ' Race keys add a two-digit race number, so session 1, heat 3, race 12 gives
                    ' "R10312".
                    For R = 1 To M3b.Comp.OsxNumRaces(S, H)
                        If R < 10 Then
                            R_Text_Num = "0" + CStr(R)
                        Else
                            R_Text_Num = CStr(R)
                        End If
                        sw.WriteLine(doubleQuote & "R" & CStr(S) & H_Text_Num & R_Text_Num & doubleQuote & " : " & doubleQuote & M3b.Comp.OsxRaces(S, H, R) & doubleQuote & Comma)
                    Next R
                Next H
            Next S

            If IncludePoints = True Then
                For S = 1 To NS
                    For H = 1 To M3b.Comp.OssNumHeats(S)
                        If H < 10 Then
                            H_Text_Num = "0" + CStr(H)
                        Else
                            H_Text_Num = CStr(H)
                        End If
                        ' C entries carry the column labels for the S entries, such as
                        ' "PP,Tot,CF".
                        sw.WriteLine(doubleQuote & "C" & CStr(S) & H_Text_Num & doubleQuote & " : " & doubleQuote & NamesExtraColumns(S, H) & doubleQuote & Comma)
                    Next H
                Next S
            End If

            For S = 1 To NS
                For H = 1 To M3b.Comp.OssNumHeats(S)
                    If H < 10 Then
                        H_Text_Num = "0" + CStr(H)
                    Else
                        H_Text_Num = CStr(H)
                    End If
                    For L = 1 To M3b.Comp.OssNumLines(S, H)
                        If L < 10 Then
                            L_Text_Num = "0" + CStr(L)
                        Else
                            L_Text_Num = CStr(L)
                        End If

                        ' Only the last line of the last heat of the last session counts as last,
                        ' and it closes the object only when points are left out.
                        If S = NS And H = M3b.Comp.OssNumHeats(S) And L = M3b.Comp.OssNumLines(S, H) Then
                            LastLine = True
                        Else
                            LastLine = False
                        End If
                        ' T keys add a two-digit line number and hold that line's unit name.
                        NameAll = doubleQuote & "T" & CStr(S) & H_Text_Num & L_Text_Num & doubleQuote & " : " & doubleQuote & M3b.Comp.OssUnitName(S, H, L) & doubleQuote
                        If IncludePoints = False Then
                            If LastLine = False Then
                                NameAll = NameAll & Comma
                            End If
                        Else
                            NameAll = NameAll & Comma
                        End If
                        sw.WriteLine(NameAll)
                    Next L
                Next H
            Next S

            If IncludePoints = True Then
                For S = 1 To NS
                    For H = 1 To M3b.Comp.OssNumHeats(S)
                        If H < 10 Then
                            H_Text_Num = "0" + CStr(H)
                        Else
                            H_Text_Num = CStr(H)
                        End If

                        ' P entries flatten the race entry grid race by race: with 2 races and 3
                        ' lines the order is R1L1, R1L2, R1L3, R2L1, R2L2, R2L3.
                        NameAll = M3b.Comp.OssRRE(S, H, 1, 1)
                        For R = 1 To M3b.Comp.OsxNumRaces(S, H)
                            For L = 1 To M3b.Comp.OssNumLines(S, H)
                                If Not ((R = 1) And (L = 1)) Then
                                    NameAll = NameAll & Comma & M3b.Comp.OssRRE(S, H, R, L)
                                End If
                            Next L
                        Next R
                        sw.WriteLine(doubleQuote & "P" & CStr(S) & H_Text_Num & doubleQuote & " : " & doubleQuote & NameAll & doubleQuote & Comma)
                    Next H
                Next S
            End If

            If IncludePoints = True Then
                For S = 1 To NS
                    For H = 1 To M3b.Comp.OssNumHeats(S)
                        If H < 10 Then
                            H_Text_Num = "0" + CStr(H)
                        Else
                            H_Text_Num = CStr(H)
                        End If

                        ' S entries hold the summary values in the same block order as
                        ' NamesExtraColumns. That is place points if the heat uses them, then
                        ' totals, then CF and GT when the session has them, each block running
                        ' over all lines.
                        NameAll = ""

                        If M3b.Comp.OssUsePP(S, H) = True Then
                            For L = 1 To M3b.Comp.OssNumLines(S, H)
                                NameAll = NameAll & M3b.Comp.OssPP(S, H, L) & Comma
                            Next L
                        End If

                        For L = 1 To M3b.Comp.OssNumLines(S, H)
                            NameAll = NameAll & M3b.Comp.OssTotal(S, H, L) & Comma
                        Next L

                        If M3b.Comp.hasCF(S) Then
                            For L = 1 To M3b.Comp.OssNumLines(S, H)
                                NameAll = NameAll & M3b.Comp.OssCF(S, H, L) & Comma
                            Next L
                        End If

                        If M3b.Comp.hasGT(S) Then
                            For L = 1 To M3b.Comp.OssNumLines(S, H)
                                NameAll = NameAll & M3b.Comp.OssGT(S, H, L) & Comma
                            Next L
                        End If

                        ' Every value was appended with a trailing comma, so the last character is
                        ' dropped. The totals block makes the string non-empty as long as the heat
                        ' has at least one line.
                        NameAll = Strings.Left(NameAll, Len(NameAll) - 1)

                        NameAll = doubleQuote & "S" & CStr(S) & H_Text_Num & doubleQuote & " : " & doubleQuote & NameAll & doubleQuote
                        ' With points included, the last heat's S entry closes the object, so it
                        ' alone gets no comma.
                        If S = NS And H = M3b.Comp.OssNumHeats(S) Then
                            LastLine = True
                        Else
                            LastLine = False
                        End If
                        If LastLine = False Then
                            NameAll = NameAll & Comma
                        End If
                        sw.WriteLine(NameAll)
                    Next H
                Next S
            End If

            sw.WriteLine("}")
        End Using

    End Sub

    ''' <summary>
    ''' Counts the summary columns for a heat: totals always, plus one each for CF and GT at session
    ''' level and for place points at heat level. A heat with place points and GT but no CF gives
    ''' "3".
    ''' </summary>
    Private Function NumExtraColumns(ByVal xSess As Integer, ByVal xHeat As Integer) As String

        Dim Tmp As Integer = 1

        If M3b.Comp.hasCF(xSess) Then Tmp = Tmp + 1
        If M3b.Comp.hasGT(xSess) Then Tmp = Tmp + 1
        If M3b.Comp.OssUsePP(xSess, xHeat) Then Tmp = Tmp + 1

        Return CStr(Tmp)

    End Function
    ''' <summary>
    ''' Builds the column labels in the same order CreateJSON writes the S values, so the example
    ''' above gives "PP,Tot,GT".
    ''' </summary>
    Private Function NamesExtraColumns(ByVal xSess As Integer, ByVal xHeat As Integer) As String

        Dim Tmp As String = ""

        If M3b.Comp.OssUsePP(xSess, xHeat) Then Tmp = "PP,"

        Tmp = Tmp & "Tot"

        If M3b.Comp.hasCF(xSess) Then Tmp = Tmp & ",CF"
        If M3b.Comp.hasGT(xSess) Then Tmp = Tmp & ",GT"

        Return Tmp

    End Function
    Private Function PointsExtraColumns(ByVal xSess As Integer, ByVal xHeat As Integer, _
                                        ByVal xRace As Integer, ByVal xLine As Integer) As String

    End Function

#End Region

#Region " View Results "
    Private Sub Handler_btn_ViewResults_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        ViewResults()
    End Sub
    ''' <summary>
    ''' Shows the last fully entered race of the displayed heat, with each line's running total, in
    ''' a modal frm_Pres dialog.
    ''' </summary>
    Private Sub ViewResults()

        Dim S As Integer = CurrentlyDisplayedSession
        Dim H As Integer = CurrentlyDisplayedHeat
        Dim NumRaces As Integer
        Dim NumLines As Integer
        Dim FormTitle As String
        Dim Race As Integer
        Dim L As Integer
        Dim BreakOut As Boolean = False

        Dim LineName() As String
        Dim V() As Double
        Dim T() As Double
        Dim Scores() As String
        Dim Totnumber() As Double
        Dim R As Integer

        NumRaces = M3b.Comp.OsxNumRaces(S, H)
        NumLines = M3b.Comp.OssNumLines(S, H)

        BreakOut = False
        ' Arrays are sized to NumLines so indexes 1 to NumLines can be used, and index 0 stays
        ' empty.
        ReDim LineName(NumLines)
        ReDim T(NumLines)
        ReDim V(NumLines)
        For L = 1 To NumLines
            LineName(L) = M3b.Comp.OssUnitName(S, H, L)
        Next L

        For R = 1 To NumRaces
            Race = R
            For L = 1 To NumLines
                If tbox_RRE(R, L).Text = "" Then
                    BreakOut = True
                    Race = R - 1
                End If
                If BreakOut = True Then Exit For
            Next L
            If BreakOut = True Then Exit For
        Next R

        ' Race stays 0 when race 1 already has an empty box or the heat has no races.
        If Race = 0 Then
            MsgBox("No races to view.")
            Return
        End If

        ' V holds each line's score in the chosen race, converted from the box text.
        For L = 1 To NumLines
            V(L) = M4.Text2Double(tbox_RRE(Race, L).Text)
        Next L

        ' Second finals show the GT boxes instead of the totals.
        For L = 1 To NumLines
            If M3b.Comp.isSessionType(S) <> M14.SessionType.F2 Then
                T(L) = M4.Text2Double(tbox_Totals(L).Text)
            Else
                T(L) = M4.Text2Double(tbox_GT(L).Text)
            End If
        Next L

        ' A session type not listed here leaves FormTitle unset.
        Select Case M3b.Comp.isSessionType(S)
            Case M14.SessionType.S1, M14.SessionType.S234
                FormTitle = "Session " & CStr(S) & _
                            ", Heat " & CStr(H) & _
                            ", Race " & CStr(Race)
            Case M14.SessionType.SF
                FormTitle = "SemiFinal " & CStr(S) & _
                            ", Heat " & CStr(H) & _
                            ", Race " & CStr(Race)
            Case M14.SessionType.FS
                FormTitle = FinalLetter(H) & " Final" & _
                            ", Race " & CStr(Race)
            Case M14.SessionType.F1
                FormTitle = "First " & FinalLetter(H) & " Final" & _
                            ", Race " & CStr(Race)
            Case M14.SessionType.F2
                FormTitle = "Second " & FinalLetter(H) & " Final" & _
                            ", Race " & CStr(Race)
        End Select

        ReDim Scores(NumLines)
        ReDim Totnumber(NumLines)

        ' ShowDialog blocks until the presentation form closes, so the focus move below happens
        ' only after the user returns.
        Dim frmD As frm_Pres = New frm_Pres(FormTitle, LineName, V, T, NumLines)
        frmD.ShowDialog()

        PosFirstFree()

    End Sub

#End Region

#Region " Find Button Width "
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Shows the width FindButtonWidth reports for btn_PrintFinals1.
        MsgBox(M4.FindButtonWidth(btn_PrintFinals1))
    End Sub
    Private Sub frm_SS_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs)
    End Sub
    Private Sub frm_SS_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub
#End Region

#Region " Write to Word "
    Private Sub btn_WriteSStoWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
#End Region

#Region " Registrate User Input "
    Private Sub RegistrateUserInput()
    End Sub
    Private Sub RegistratePanelAutoInput(ByVal S As Integer, ByVal H As Integer)
    End Sub
    Private Sub RegistrateOSSPanelUserInput(ByVal R As Integer, ByVal L As Integer)

    End Sub
    Private Sub RegistrateUserInputPP(ByVal S As Integer, ByVal H As Integer, ByVal L As Integer)
        ' Moves focus to a heading label so no entry box keeps it.
        lbl_HeatHeading1.Focus()
    End Sub
    Private Sub RegistrateTBUserInput(ByVal xPanel As Integer)
        ' Focus goes to the tie-break panel with the given index.
        pnl_TB(xPanel).Focus()
    End Sub
    Private Sub RegistrateTBeFUserInput()
        lbl_HeatHeading1.Focus()
    End Sub
#End Region

#Region " Miscellaneous "
    ''' <summary>
    ''' Gives heats letters from A in both directions for the session whose index is passed. With 3
    ''' heats, FinalLetter is A, B, C for heats 1 to 3 and FinalLetterR is C, B, A. Both arrays are
    ''' resized first, which drops any earlier letters.
    ''' </summary>
    Private Sub ReCreateFinalLetters(ByVal tmpNumHeats As Integer)

        Dim I As Integer
        ' 65 is the character code of A, and each step takes the next letter.
        Dim ChrC As Integer = 65

        ReDim FinalLetter(M3b.Comp.OssNumHeats(tmpNumHeats))
        ReDim FinalLetterR(M3b.Comp.OssNumHeats(tmpNumHeats))
        For I = 1 To M3b.Comp.OssNumHeats(tmpNumHeats)
            FinalLetter(I) = Chr(ChrC)
            ChrC = ChrC + 1
        Next I

        ChrC = 65
        For I = M3b.Comp.OssNumHeats(tmpNumHeats) To 1 Step -1
            FinalLetterR(I) = Chr(ChrC)
            ChrC = ChrC + 1
        Next I

    End Sub
#End Region

#Region " Data OK "
    Private Function DataOK() As Boolean
        Dim OK As Boolean = True
        ' Stores the result in the competition object before returning it.
        M3b.Comp.FormHasMandentoryData(1, 5) = OK
        Return OK
    End Function
#End Region

#Region "Write to Class "
    ' ============================================------=============================
    ' Write data to class
    Public Sub WriteTB1TB2ToClass()

        Dim N As Integer
        Dim G As Integer

        ' The Exists flag is copied for both panels. A panel that does not exist leaves its
        ' earlier stored groups untouched.
        M3b.Comp.TB1_Exists = TB_Exists(1)
        If TB_Exists(1) = True Then

            M3b.Comp.TB1_Status = TB_Status(1)
            M3b.Comp.TB1_NumGroups = TB_NumGroups(1)
            ' Stored dictionaries are cleared before refilling, so groups or positions from an
            ' earlier, larger tie-break do not survive.
            M3b.Comp.ClearDict("TB1_NumTPIinGroups")
            M3b.Comp.ClearDict("TB1_GroupDescription")
            M3b.Comp.ClearDict("TB1_StartLowestFinal")
            M3b.Comp.ClearDict("TB1_Processed")
            M3b.Comp.ClearDict("TB1_Pos")
            M3b.Comp.ClearDict("TB1_UnitID")

            ' Groups run from 1 to the group count, and each group's positions run from 1 to its
            ' own item count.
            For G = 1 To TB_NumGroups(1)
                M3b.Comp.TB1_NumTPIinGroups(G) = TB_NumTPIinGroups(1, G)
                M3b.Comp.TB1_GroupDescription(G) = TB_GroupDescription(1, G)
                M3b.Comp.TB1_StartLowestFinal(G) = TB_StartLowestFinal(1, G)
                M3b.Comp.TB1_Processed(G) = TB_Processed(1, G)

                For N = 1 To TB_NumTPIinGroups(1, G)
                    M3b.Comp.TB1_Pos(G, N) = TB_Pos(1, G, N)
                    M3b.Comp.TB1_UnitID(G, N) = TB_UnitID(1, G, N)
                Next N
            Next G
        End If

        ' Panel 2 is copied the same way as panel 1, into the TB2 members.
        M3b.Comp.TB2_Exists = TB_Exists(2)
        If TB_Exists(2) = True Then

            M3b.Comp.TB2_Status = TB_Status(2)
            M3b.Comp.TB2_NumGroups = TB_NumGroups(2)
            M3b.Comp.ClearDict("TB2_NumTPIinGroups")
            M3b.Comp.ClearDict("TB2_GroupDescription")
            M3b.Comp.ClearDict("TB2_StartLowestFinal")
            M3b.Comp.ClearDict("TB2_Processed")
            M3b.Comp.ClearDict("TB2_Pos")
            M3b.Comp.ClearDict("TB2_UnitID")

            For G = 1 To TB_NumGroups(2)
                M3b.Comp.TB2_NumTPIinGroups(G) = TB_NumTPIinGroups(2, G)
                M3b.Comp.TB2_GroupDescription(G) = TB_GroupDescription(2, G)
                M3b.Comp.TB2_StartLowestFinal(G) = TB_StartLowestFinal(2, G)
                M3b.Comp.TB2_Processed(G) = TB_Processed(2, G)

                For N = 1 To TB_NumTPIinGroups(2, G)
                    M3b.Comp.TB2_Pos(G, N) = TB_Pos(2, G, N)
                    M3b.Comp.TB2_UnitID(G, N) = TB_UnitID(2, G, N)
                Next N
            Next G
        End If

    End Sub
#End Region

#Region " Form_Closed, FindSessionResults "

    Private Sub frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        M4x.SetThisFormToNothing(5)
    End Sub

    Private Sub FindSessionResultsOLD(ByVal S As Integer)
        MsgBox("Do Not Use")
    End Sub

#End Region

#Region " PopulateTPIFinalNames "

    Private Sub PopulateTPIFinalNamesOLD(ByVal FirstTime As Boolean)
        MsgBox("do not use")
    End Sub

#End Region

#Region " Add Unsorted TB Info "

    Private Sub AddUnsortedTBInfo()
        MsgBox("Trenger vi denne?")
    End Sub

    Private Sub CloseTieBreakPanel()
        MsgBox("Not to be used?")
    End Sub
#End Region


    ''' <summary>
    ''' CheckedChanged fires for both buttons of the pair when the choice switches. Only the newly
    ''' checked one sets the method, but each one writes the competition file, so a switch writes it
    ''' twice.
    ''' </summary>
    Private Sub rbtn_SFDraw_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_SFDraw.CheckedChanged
        If rbtn_SFDraw.Checked = True Then M3b.Comp.SFPopMethod = M14.SFPopulationMethod.Draw
        M3.WriteCompFile(M12.sp_CompFileName)
    End Sub

    Private Sub rbtn_SFSeeding_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_SFSeeding.CheckedChanged
        If rbtn_SFSeeding.Checked = True Then M3b.Comp.SFPopMethod = M14.SFPopulationMethod.Seeding
        M3.WriteCompFile(M12.sp_CompFileName)
    End Sub

    Private Sub Handler_btn_TestFill1Race_Click_Prod(ByVal Sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Puts focus on the first empty score box of the displayed heat so entry can continue where it
    ''' stopped.
    ''' </summary>
    Private Sub PosFirstFree()
        Dim S As Integer = CurrentlyDisplayedSession
        Dim H As Integer = CurrentlyDisplayedHeat
        Dim FirstOpenRace As Integer
        Dim AnyOpenLines As Boolean = False
        Dim L As Integer

        ' A positive value from OpenRaceNum2 is taken as the race to search, and zero or less
        ' means no race is searched.
        FirstOpenRace = OpenRaceNum2(S, H)
        ' In normal mode focus moves only while the heat is Active. If the open race has no empty
        ' box, or there is no open race, focus goes to lbl_HS so no entry box stays selected.
        If M3b.Comp.TotalsOnly = False Then
            If M3b.Comp.OssHS(S, H) = M14.HeatStatus.Active Then
                If FirstOpenRace > 0 Then
                    For L = 1 To M3b.Comp.OssNumLines(S, H)
                        If tbox_RRE(FirstOpenRace, L).Text = "" Then
                            tbox_RRE(FirstOpenRace, L).Focus()
                            AnyOpenLines = True
                            Exit For
                        End If
                    Next L
                    If AnyOpenLines = False Then
                        lbl_HS.Focus()
                    End If
                Else
                    lbl_HS.Focus()
                End If
            End If
        Else
            ' In totals-only mode the total boxes are searched whatever the heat status, and focus
            ' is left where it is when all of them are filled.
            For L = 1 To M3b.Comp.OssNumLines(S, H)
                If tbox_TRRE(L).Text = "" Then
                    tbox_TRRE(L).Focus()
                    AnyOpenLines = True
                    Exit For
                End If
            Next L
        End If

    End Sub

    Private Sub btn_ToggleSums_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ToggleSums.Click
        ' Turning HideSums on hides the sums through DoHideSums. Turning it off makes the sums
        ' visible again, except in totals-only competitions, which never show them.
        If HideSums = True Then
            HideSums = False
        Else
            HideSums = True
        End If
        If HideSums = True Then
            DoHideSums()
        ElseIf M3b.Comp.TotalsOnly = False Then
            ' Sums are made visible for every race and line of the displayed heat, including races
            ' not yet entered.
            For R As Integer = 1 To M3b.Comp.OsxNumRaces(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                For L As Integer = 1 To M3b.Comp.OssNumLines(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
                    tbox_RRS(R, L).Visible = True
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Hides every race sum box of the displayed heat. The outer loop runs over races and the inner
    ''' over lines, matching tbox_RRS(race, line) as used in btn_ToggleSums_Click.
    ''' </summary>
    Private Sub DoHideSums()
        Dim S As Integer = CurrentlyDisplayedSession
        Dim H As Integer = CurrentlyDisplayedHeat

        For L As Integer = 1 To M3b.Comp.OsxNumRaces(S, H)
            For R As Integer = 1 To M3b.Comp.OssNumLines(S, H)
                tbox_RRS(L, R).Visible = False
            Next
        Next

    End Sub

End Class
