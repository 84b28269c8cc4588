Public Class frm_AnalyseDraw
    '*** Number of messages found for the teams that ride against each other
    '*** Integer
    Dim DrawMsgNumR1Twice As Integer
    Dim DrawMsgNumR1ThreeTimes As Integer
    Dim DrawMsgNumR1FourTimes As Integer
    '*** An array of messages to display for information about draws that are not Good
    '*** String
    Dim DrawMsgListR1Twice() As String
    ''' <summary>
    ''' Like DrawMsgListR1Twice, these lists hold messages in slots 1 to their DrawMsgNum count;
    ''' slot 0 stays empty.
    ''' </summary>
    Dim DrawMsgListR1ThreeTimes() As String
    Dim DrawMsgListR1FourTimes() As String

    '***************************************    
    Dim DrawMsgNumR2Twice As Integer
    Dim DrawMsgNumR2ThreeTimes As Integer
    Dim DrawMsgNumR2FourTimes As Integer
    '*** An array of messages to display for information about draws that are not Good
    '*** String
    Dim DrawMsgListR2Twice() As String
    Dim DrawMsgListR2ThreeTimes() As String
    Dim DrawMsgListR2FourTimes() As String

    '*** *** *** *** ***    
    '*** Character - X=change, N=no change, P=Participant defined
    '*** Char
    Dim DrawValidationType As Char

    '*** this is used to add extra information such as changes or locks, etc
    '*** Variable
    '*** Integer
    Dim CurDraw(,,) As Integer

    '*** Routine to map the input variable to the Draw Array
    '*** Integer
    Dim ListI As Integer
    '*** This is the list that is sent back to the calling routine depending on what routine is ran
    Dim List As New ArrayList
    '*** Boolean
    Dim Twice As Boolean
    '*** Boolean
    Dim ThreeTimes As Boolean
    Dim FourTimes As Boolean = False

    '*** vertical start position of the additional information
    Dim AddInfoHStart As Integer

    '=== Search for bad draws when the draw is generated in the CDSM routine
    '*** first of all find the number of good draws required
    Dim DrawNumTot As Integer = 100
    '*** alter /reduce the weights of the draws
    Dim Weight2times As Integer = 1
    ''' <summary>
    ''' Passed to the draw class in InitializeDrawClassVariabels.
    ''' </summary>
    Dim Weight3times As Integer = 10
    Dim Weight4times As Integer = 100
    '*** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** 
    Private WithEvents DrawClass As BackgroundDrawClass

    Private Sub AnalyseDraw_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sets AddInfoHStart, which Write_AdditionalInfo_to_Screen starts from.
        ConfigureControlsPart1()
        ' Must exist before InitializeDrawClassVariabels fills it.
        DrawClass = New BackgroundDrawClass
        ClearAnalyzeInfo()
        ' CurDraw is all zeros when it is copied to the draw class just below. Rule1_FindDrawInfo
        ' writes the team numbers and copies them in again.
        ReDim CurDraw(Comp.NumSessions, Comp.NumHeats(1), Comp.MaxNumLines)
        InitializeDrawClassVariabels()
        Rule1_FindDrawInfo()
        ' The one-line-less check runs only when heats differ in line count, and only then are the
        ' R2 sections shown.
        If EasyHeats() = True Then
            Rule2_FindDrawInfo()
        End If
        Write_AdditionalInfo_to_Screen()
        ' Must run after the write, because it sizes the form from which boxes became visible and
        ' where they sit.
        ConfigureControlsPart2()
        lbl_Heading.Focus()
    End Sub

    Private Sub ConfigureControlsPart1()
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.Text = "The Draw Analyse"
        AddInfoHStart = 25

        lbl_Heading.Location = New Point(25, AddInfoHStart)
        lbl_Heading.Font = New System.Drawing.Font("Arial", 20, Font.Style.Bold Or Font.Style.Italic)
        lbl_Heading.Text = "The Draw Analyse"
        ' X of 0 is temporary; ConfigureControlsPart2 moves both buttons once the text boxes have
        ' their width.
        btn_Close.Location = New Point(0, AddInfoHStart)
        btn_PrintAnalyze.Location = New Point(0, btn_Close.Location.Y + btn_Close.Height + 15)

        ' The heading height is read after the font change. A 32-high heading makes the sections
        ' start at 25 + 32 + 25 = 82.
        AddInfoHStart += lbl_Heading.Height + 25
    End Sub

    Private Sub ConfigureControlsPart2()
        ' Lines up the right edge of Close with rtbox_AddInfoR1Twice. That box is 700 wide only
        ' when it received messages; otherwise it keeps its designer position and width.
        btn_Close.Location = New Point(rtbox_AddInfoR1Twice.Location.X + rtbox_AddInfoR1Twice.Width - btn_Close.Width, btn_Close.Location.Y)
        btn_PrintAnalyze.Location = New Point(btn_Close.Location.X, btn_PrintAnalyze.Location.Y)
        Me.Width = btn_Close.Location.X + btn_Close.Width + 60
        If EasyHeats() = True Then
            ' Sections are laid out four, three, twice, so the twice controls are the lowest and
            ' are checked first. If none of the listed controls is visible, the designer height
            ' stays.
            If rtbox_AddInfoR2Twice.Visible = True Then
                Me.Height = rtbox_AddInfoR2Twice.Location.Y + rtbox_AddInfoR2Twice.Height + 70
            ElseIf rtbox_AddInfoR2ThreeTimes.Visible = True Then
                Me.Height = rtbox_AddInfoR2ThreeTimes.Location.Y + rtbox_AddInfoR2ThreeTimes.Height + 70
            ElseIf rtbox_AddInfoR2FourTimes.Visible = True Then
                Me.Height = rtbox_AddInfoR2FourTimes.Location.Y + rtbox_AddInfoR2FourTimes.Height + 70
            ElseIf lbl_AddInfoR2Twice.Visible = True Then
                Me.Height = lbl_AddInfoR2Twice.Location.Y + lbl_AddInfoR2Twice.Height + 70
            End If
        Else
            If rtbox_AddInfoR1Twice.Visible = True Then
                Me.Height = rtbox_AddInfoR1Twice.Location.Y + rtbox_AddInfoR1Twice.Height + 70
            ElseIf rtbox_AddInfoR1ThreeTimes.Visible = True Then
                Me.Height = rtbox_AddInfoR1ThreeTimes.Location.Y + rtbox_AddInfoR1ThreeTimes.Height + 70
            ElseIf rtbox_AddInfoR1FourTimes.Visible = True Then
                Me.Height = rtbox_AddInfoR1FourTimes.Location.Y + rtbox_AddInfoR1FourTimes.Height + 70
            ElseIf lbl_AddInfoR1Twice.Visible = True Then
                Me.Height = lbl_AddInfoR1Twice.Location.Y + lbl_AddInfoR1Twice.Height + 70
            End If
        End If

        ' Caps the height 100 below F0's client area; AutoScroll shows the rest.
        If Me.Height > F0.ClientRectangle.Height - 100 Then
            Me.Height = F0.ClientRectangle.Height - 100
        End If

        ' Centres on F0's client size. Widths 1000 and 700 give X = 500 − 350 = 150.
        Me.Location = New Point(CInt(F0.ClientRectangle.Width / 2) - CInt(Me.ClientRectangle.Width / 2), CInt(F0.ClientRectangle.Height / 2) - CInt(Me.ClientRectangle.Height / 2))
    End Sub

    '*** Find the draw errors that have higher priority to lower priority
    Private Sub Rule1_FindDrawInfo()
        Dim NextHeat As Integer
        Dim NextLine As Integer
        Dim FoundLine As Integer
        Dim PreviousHeat As Integer
        Dim CompComp As Integer
        Dim I As Integer
        Dim DeleteVal As Integer = 99999

        ' Builds a (team, team) row for each session-1 team and each entry its DrawClass list
        ' returns, keeps one direction of each meeting, then lists runs of four, three and two
        ' equal rows.
        DrawMsgNumR1Twice = 0
        DrawMsgNumR1ThreeTimes = 0
        DrawMsgNumR1FourTimes = 0
        ' ReDim to 0 leaves one empty slot 0; messages are added from slot 1.
        ReDim DrawMsgListR1Twice(DrawMsgNumR1Twice) '*** no need to - 1
        ReDim DrawMsgListR1ThreeTimes(DrawMsgNumR1ThreeTimes) '*** no need to - 1
        ReDim DrawMsgListR1FourTimes(DrawMsgNumR1FourTimes) '*** no need to - 1


        '*** search through all of the lines of the comp
        '*** found matches in messages
        '*** compare current team (CurLine) with next line (NextLine)
        '*** compare current team (CurLine) with all other lines in the heat following (NextHeat) the curheat (PreviousHeat)

        Dim SortList1 As New ArrayList
        Dim SortList2 As New ArrayList
        ' Rebuilt from zero so cells not matched by name in FindTeamNumbers stay 0.
        ReDim CurDraw(Comp.NumSessions, Comp.NumHeats(1), Comp.MaxNumLines)
        Dim RowCounter As Integer
        Dim TeamNames(Comp.TotNumTPIs) As String
        FindTeamNumbers(CurDraw, TeamNames)

        '*** Add all of the draw info to move to draw class in the form
        For s = 1 To Comp.NumSessions
            For h = 1 To Comp.NumHeats(1)
                For l = 1 To Comp.NumLines(s, h)
                    DrawClass.CurDraw(s, h, l) = CurDraw(s, h, l)
                Next
            Next
        Next

        ' Row 0 is a placeholder so real rows run from 1. Every search starts at 1 and the
        ' backward removals stop at 1, so it is never read or removed.
        SortList1.Add(0)
        SortList2.Add(0)
        For PreviousHeat = spFirstHeat To Comp.NumHeats(1)
            For PreviousLine = spFirstLine To Comp.NumLines(1, PreviousHeat)
                CompComp = CurDraw(1, PreviousHeat, PreviousLine)

                ' Rows are added for List(1) to List(ListI); List(0) is copied but never made into
                ' a row.
                DrawClass.Rule1_BuildList(CompComp, PreviousHeat)
                ListI = DrawClass.ListI
                List.Clear()
                For m = 0 To ListI
                    List.Add(DrawClass.List(m))
                Next
                For NextHeat = 1 To ListI
                    SortList1.Add(CompComp)
                    SortList2.Add(List(NextHeat))
                Next
            Next
        Next
        ' Row count less the placeholder row.
        RowCounter = SortList1.Count - 1

        ' Drops the mirror of each meeting. For row (a, b), the first row holding (b, a) is
        ' overwritten with DeleteVal. When the loop later reaches that row it is skipped, so only
        ' the first-seen direction of each meeting survives.
        For I = 1 To RowCounter
            ' Here NextHeat and NextLine hold the two team numbers of row I, not a heat and a
            ' line.
            NextHeat = SortList1.Item(I)
            NextLine = SortList2.Item(I)
            ' DeleteVal must stay above every team number, or a real team would be read as already
            ' deleted.
            If NextHeat < DeleteVal Then
                For FoundLine = 1 To RowCounter
                    If NextLine = SortList1(FoundLine) And NextHeat = SortList2(FoundLine) Then
                        ' Only the first mirror is taken for each row. A pair that meets N times
                        ' therefore keeps N rows: (3,7),(3,7),(7,3),(7,3) leaves (3,7),(3,7).
                        SortList1(FoundLine) = DeleteVal
                        SortList2(FoundLine) = DeleteVal
                        '*** Take on the first item found
                        Exit For
                    End If
                Next
            End If
        Next

        '=== Delete the replicated draws so get unique draws only
        For I = RowCounter To 1 Step -1
            ' Removing from the end keeps the indexes of rows still to visit unchanged.
            If SortList1.Item(I) = DeleteVal Then
                SortList1.RemoveAt(I)
                SortList2.RemoveAt(I)
            End If
        Next

        '=== Find the teams that ride against each other four times first
        '=== delete those found from the SortList1 and SortList2 so that less 
        '=== redundant information to search
        RowCounter = SortList1.Count - 1
        ' Repeats are found only as runs of consecutive equal rows. A pair counts four times only
        ' when its four rows are next to each other in the order built above. The guard needs at
        ' least four real rows, and the loop stops three short of the end so I + 3 stays in range.
        If RowCounter > 3 Then
            For I = 1 To RowCounter - 3
                ' The items are boxed Integers, so these = tests compare values through late
                ' binding.
                If SortList1(I) = SortList1(I + 1) And SortList1(I) = SortList1(I + 2) And SortList1(I) = SortList1(I + 3) And (SortList2(I) = SortList2(I + 1) And SortList2(I) = SortList2(I + 2) And SortList2(I) = SortList2(I + 3)) Then
                    '=== Adding info to the Four Times List
                    DrawMsgNumR1FourTimes += 1
                    ReDim Preserve DrawMsgListR1FourTimes(DrawMsgNumR1FourTimes)
                    DrawMsgListR1FourTimes(DrawMsgNumR1FourTimes) = TeamNames(SortList1.Item(I)) & " -- " & TeamNames(SortList2.Item(I))

                    '*** Take on the first item found
                    SortList1.Item(I) = DeleteVal
                    SortList1.Item(I + 1) = DeleteVal
                    SortList1.Item(I + 2) = DeleteVal
                    SortList1.Item(I + 3) = DeleteVal
                    SortList2.Item(I) = DeleteVal
                    SortList2.Item(I + 1) = DeleteVal
                    SortList2.Item(I + 2) = DeleteVal
                    SortList2.Item(I + 3) = DeleteVal
                    ' VB honours a change to the loop variable, so with the Next step this moves
                    ' past all four matched rows.
                    I += 3
                End If
            Next
        End If
        ' Slot 0 is Nothing and sorts ahead of every string, so the messages stay in slots 1 to
        ' DrawMsgNumR1FourTimes, now sorted.
        Array.Sort(DrawMsgListR1FourTimes)

        '=== Delete the replicated draws so get unique draws only
        For I = RowCounter To 1 Step -1
            If SortList1.Item(I) = DeleteVal Then
                SortList1.RemoveAt(I)
                SortList2.RemoveAt(I)
            End If
        Next

        '=== Find the teams that ride against each other three times
        '=== delete those found from the SortList1 and SortList2 so that less 
        '=== redundant information to search
        RowCounter = SortList1.Count - 1
        If RowCounter > 2 Then
            For I = 1 To RowCounter - 2
                If SortList1(I) = SortList1(I + 1) And SortList1(I) = SortList1(I + 2) And (SortList2(I) = SortList2(I + 1) And SortList2(I) = SortList2(I + 2)) Then
                    '=== Adding info to the Three Times List
                    DrawMsgNumR1ThreeTimes += 1
                    ReDim Preserve DrawMsgListR1ThreeTimes(DrawMsgNumR1ThreeTimes)
                    DrawMsgListR1ThreeTimes(DrawMsgNumR1ThreeTimes) = TeamNames(SortList1.Item(I)) & " -- " & TeamNames(SortList2.Item(I))

                    '*** Take on the first item found
                    SortList1.Item(I) = DeleteVal
                    SortList1.Item(I + 1) = DeleteVal
                    SortList1.Item(I + 2) = DeleteVal
                    SortList2.Item(I) = DeleteVal
                    SortList2.Item(I + 1) = DeleteVal
                    SortList2.Item(I + 2) = DeleteVal
                    ' Moves past the other two rows of the matched run.
                    I += 2
                End If
            Next
        End If
        Array.Sort(DrawMsgListR1ThreeTimes)

        '=== Delete the replicated draws so get unique draws only
        For I = RowCounter To 1 Step -1
            If SortList1.Item(I) = DeleteVal Then
                SortList1.RemoveAt(I)
                SortList2.RemoveAt(I)
            End If
        Next

        RowCounter = SortList1.Count - 1
        If RowCounter > 1 Then
            ' Runs of four and three are already removed, so a pair counted here is not also
            ' listed as three or four times.
            For I = 1 To RowCounter - 1
                '*** if both the following fiels are equal
                If SortList1(I) = SortList1(I + 1) And SortList2(I) = SortList2(I + 1) Then
                    '=== Adding info to the Twice List
                    DrawMsgNumR1Twice += 1
                    ReDim Preserve DrawMsgListR1Twice(DrawMsgNumR1Twice)
                    DrawMsgListR1Twice(DrawMsgNumR1Twice) = TeamNames(SortList1.Item(I)) & " -- " & TeamNames(SortList2.Item(I))

                    '*** Increment the counter to jump two at a time down the list
                    I += 1
                End If
            Next
        End If
        Array.Sort(DrawMsgListR1Twice)
    End Sub

    ''' <summary>
    ''' Counts teams that appear in consecutive runs of four, three or two in the list from
    ''' DrawClass.Rule2_BuildList. Entries are read as team numbers, since each one indexes
    ''' TeamNames.
    ''' </summary>
    Private Sub Rule2_FindDrawInfo()
        Dim I As Integer
        Dim DeleteVal As Integer = 99999

        Twice = False
        ThreeTimes = False
        FourTimes = False

        DrawMsgNumR2Twice = 0
        DrawMsgNumR2ThreeTimes = 0
        DrawMsgNumR2FourTimes = 0
        ReDim DrawMsgListR2Twice(DrawMsgNumR2Twice) '*** no need to - 1
        ReDim DrawMsgListR2ThreeTimes(DrawMsgNumR2ThreeTimes) '*** no need to - 1
        ReDim DrawMsgListR2FourTimes(DrawMsgNumR2FourTimes) '*** no need to - 1

        '*** search through all of the lines of the comp
        '*** compare current team number (CompComp) with next line (NextLine)
        '*** compare current team number (CompComp) with all other lines in the next heat(NextHeat)

        ReDim CurDraw(Comp.NumSessions, Comp.NumHeats(1), Comp.MaxNumLines)
        Dim TeamNames(Comp.TotNumTPIs) As String
        FindTeamNumbers(CurDraw, TeamNames)

        '*** Add all of the draw info to move to draw class in the form
        For s = 1 To Comp.NumSessions
            For h = 1 To Comp.NumHeats(1)
                For l = 1 To Comp.NumLines(s, h)
                    DrawClass.CurDraw(s, h, l) = CurDraw(s, h, l)
                Next
            Next
        Next

        DrawClass.Rule2_BuildList()
        ListI = DrawClass.ListI
        List.Clear()
        For I = 0 To ListI
            List.Add(DrawClass.List(I))
        Next

        '*** Level 4 Draw Error
        '*** Find the teams that ride in a heat with one line less four times first
        '*** delete those found from the List so that less 
        '*** redundant information to search
        If ListI > 3 Then
            For I = 1 To ListI - 3
                If List(I) = List(I + 1) And List(I) = List(I + 2) And List(I) = List(I + 3) Then
                    '=== Adding info to the Four Times List
                    DrawMsgNumR2FourTimes += 1
                    ReDim Preserve DrawMsgListR2FourTimes(DrawMsgNumR2FourTimes)
                    DrawMsgListR2FourTimes(DrawMsgNumR2FourTimes) = TeamNames(List.Item(I))

                    '*** Take on the first item found
                    List.Item(I) = DeleteVal
                    List.Item(I + 1) = DeleteVal
                    List.Item(I + 2) = DeleteVal
                    List.Item(I + 3) = DeleteVal
                    ' Moves past the four matched entries.
                    I += 3
                End If
            Next
        End If
        Array.Sort(DrawMsgListR2FourTimes)
        '=== Delete the sorted value from the list
        For I = ListI To 1 Step -1
            If List.Item(I) = DeleteVal Then
                List.RemoveAt(I)
            End If
        Next

        '=== Level 3 Draw Error
        '=== delete those found from the List so that less 
        '=== redundant information to search
        ListI = List.Count - 1
        If ListI > 2 Then
            For I = 1 To ListI - 2
                If List(I) = List(I + 1) And List(I) = List(I + 2) Then
                    '=== Adding info to the Three Times List
                    DrawMsgNumR2ThreeTimes += 1
                    ReDim Preserve DrawMsgListR2ThreeTimes(DrawMsgNumR2ThreeTimes)
                    DrawMsgListR2ThreeTimes(DrawMsgNumR2ThreeTimes) = TeamNames(List.Item(I))

                    '*** Take on the first item found
                    List.Item(I) = DeleteVal
                    List.Item(I + 1) = DeleteVal
                    List.Item(I + 2) = DeleteVal
                    I += 2
                End If
            Next
        End If
        Array.Sort(DrawMsgListR2ThreeTimes)
        '=== Delete the sorted value from the list
        For I = ListI To 1 Step -1
            If List.Item(I) = DeleteVal Then
                List.RemoveAt(I)
            End If
        Next

        '=== Level 2 Draw Error
        ListI = List.Count - 1
        If ListI > 1 Then
            For I = 1 To ListI - 1
                '*** if both the following fiels are equal
                If List(I) = List(I + 1) Then
                    '=== Adding info to the Twice List
                    DrawMsgNumR2Twice += 1
                    ReDim Preserve DrawMsgListR2Twice(DrawMsgNumR2Twice)
                    DrawMsgListR2Twice(DrawMsgNumR2Twice) = TeamNames(List.Item(I))

                    '*** Take on the first item found
                    List.Item(I) = DeleteVal
                    List.Item(I + 1) = DeleteVal

                    ' Marked entries are not removed here; the list is not searched again in this
                    ' routine.
                    I += 1
                End If
            Next
        End If
        Array.Sort(DrawMsgListR2Twice)
    End Sub

    Private Sub FindTeamNumbers(ByRef tmpDraw(,,) As Integer, ByRef tmpNames() As String)
        Dim TeamNum As Integer
        Dim TeamHeat As Integer
        Dim TeamLine As Integer
        Dim TmpS As Integer
        Dim TmpH As Integer
        Dim TmpL As Integer
        TeamNum = 0
        For TeamHeat = 1 To Comp.NumHeats(1)
            For TeamLine = 1 To Comp.NumLines(1, TeamHeat)
                TeamNum += 1
                tmpNames(TeamNum) = Comp.DrawName(1, TeamHeat, TeamLine)
                tmpDraw(1, TeamHeat, TeamLine) = TeamNum
                '=== Finding the team number in all of the other lines in the draw
                For TmpS = 2 To Comp.NumSessions
                    For TmpH = 1 To Comp.NumHeats(1)
                        For TmpL = 1 To Comp.NumLines(TmpS, TmpH)
                            If Comp.DrawName(TmpS, TmpH, TmpL) = tmpNames(TeamNum) Then tmpDraw(TmpS, TmpH, TmpL) = TeamNum
                        Next
                    Next
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Same numbering into a Short array, but Exit For stops at the first match in a heat. A name
    ''' is written at most once per heat, and scanning goes on with the next heat. TeamNum is
    ''' narrowed to Short on each store.
    ''' </summary>
    Private Sub FindTeamNumbers2(ByRef tmpDraw(,,) As Short, ByRef tmpNames() As String)
        Dim TeamNum As Integer
        Dim TeamHeat As Integer
        Dim TeamLine As Integer
        Dim TmpS As Integer
        Dim TmpH As Integer
        Dim TmpL As Integer
        TeamNum = 0
        For TeamHeat = 1 To Comp.NumHeats(1)
            For TeamLine = 1 To Comp.NumLines(1, TeamHeat)
                TeamNum += 1
                tmpNames(TeamNum) = Comp.DrawName(1, TeamHeat, TeamLine)
                tmpDraw(1, TeamHeat, TeamLine) = TeamNum
                '=== Finding the team number in all of the other lines in the draw
                For TmpS = 2 To Comp.NumSessions
                    For TmpH = 1 To Comp.NumHeats(1)
                        For TmpL = 1 To Comp.NumLines(TmpS, TmpH)
                            If Comp.DrawName(TmpS, TmpH, TmpL) = tmpNames(TeamNum) Then
                                tmpDraw(TmpS, TmpH, TmpL) = TeamNum
                                Exit For
                            End If
                        Next
                    Next
                Next
            Next
        Next
    End Sub


    Private Sub Write_AdditionalInfo_to_Screen()

        '*** finds the text box measurement of a large string
        Dim TextboxMsmtWithLargeText As Size
        '*** finds the text box measurement of the large string
        Dim StdLabelWithBufferText As Size
        ' A one-line box gets 1.3 times the measured height, and more lines get 1.0 times per
        ' line. With a measured height of 15, one line gives CInt(19.5) = 20 (CInt rounds halves
        ' to even) and three lines give 45.
        Dim OneOrMore As Single = 1
        Dim TwoOrMore As Single = 1.3

        ' This measure uses the text-box font and sets the gap under each label. The next uses the
        ' label font and sets the text-box heights. Only the Height of each is used.
        StdLabelWithBufferText = TextRenderer.MeasureText("Ajj87nyrguyloiæ98987978HGFUØI", rtbox_AddInfoR1Twice.Font)
        TextboxMsmtWithLargeText = TextRenderer.MeasureText("Ajj87nyrguyloiæ98987978HGFUØI", lbl_AddInfoR1Twice.Font)

        '*** Need to find out the maximum strings in any 1st or 2nd round draws
        Dim HStart As Integer = AddInfoHStart
        ' Everything is cleared and hidden first, so only the sections reached below become
        ' visible.
        ClearAnalyzeInfo()

        '*** add the extra draw messages
        Dim J As Integer

        '========================================================
        If Comp.NumSessions = 4 Then
            lbl_AddInfoR1FourTimes.Visible = True
            HStart += (0 * StdLabelWithBufferText.Height)
            lbl_AddInfoR1FourTimes.Location = New Point(20, HStart)
            If DrawMsgNumR1FourTimes > 0 Then
                rtbox_AddInfoR1FourTimes.Clear()
                lbl_AddInfoR1FourTimes.Text = "The following " & DisplayCompType(Comp.Type, False, True) & " ride against each other Four Times. (" & DrawMsgNumR1FourTimes & ")"
                '*** re-position for the start of the next part of the form
                HStart += StdLabelWithBufferText.Height + 10
                rtbox_AddInfoR1FourTimes.Location = New Point(20, HStart)
                rtbox_AddInfoR1FourTimes.Visible = True

                rtbox_AddInfoR1FourTimes.ReadOnly = True
                rtbox_AddInfoR1FourTimes.BackColor = Color.White
                ' No newline follows the last message, so Lines.Length equals the message count
                ' that the height below is based on.
                For J = 1 To DrawMsgNumR1FourTimes
                    rtbox_AddInfoR1FourTimes.AppendText(DrawMsgListR1FourTimes(J))
                    If J < DrawMsgNumR1FourTimes Then
                        rtbox_AddInfoR1FourTimes.AppendText(Environment.NewLine)
                    End If
                Next
                rtbox_AddInfoR1FourTimes.Width = 700
                If rtbox_AddInfoR1FourTimes.Lines.Length = 1 Then
                    rtbox_AddInfoR1FourTimes.Height = CInt(TwoOrMore * (TextboxMsmtWithLargeText.Height * rtbox_AddInfoR1FourTimes.Lines.Length))
                Else
                    rtbox_AddInfoR1FourTimes.Height = CInt(OneOrMore * (TextboxMsmtWithLargeText.Height * rtbox_AddInfoR1FourTimes.Lines.Length))
                End If

                '*** re-position for the start of the next part of the form
                HStart += rtbox_AddInfoR1FourTimes.Height + 10
            Else
                lbl_AddInfoR1FourTimes.Text = "No " & DisplayCompType(Comp.Type, False, True) & " ride against each other Four Times for this draw."
                '*** re-position for the start of the next part of the form
                HStart += StdLabelWithBufferText.Height + 10
                rtbox_AddInfoR1FourTimes.Visible = False
            End If
        End If

        '========================================================
        If Comp.NumSessions >= 3 Then
            lbl_AddInfoR1ThreeTimes.Visible = True
            HStart += (0 * StdLabelWithBufferText.Height)
            lbl_AddInfoR1ThreeTimes.Location = New Point(20, HStart)
            If DrawMsgNumR1ThreeTimes > 0 Then
                rtbox_AddInfoR1ThreeTimes.Clear()
                lbl_AddInfoR1ThreeTimes.Text = "The following " & DisplayCompType(Comp.Type, False, True) & " ride against each other Three Times. (" & DrawMsgNumR1ThreeTimes & ")"
                '*** re-position for the start of the next part of the form
                HStart += StdLabelWithBufferText.Height + 10
                rtbox_AddInfoR1ThreeTimes.Location = New Point(20, HStart)
                rtbox_AddInfoR1ThreeTimes.Visible = True

                rtbox_AddInfoR1ThreeTimes.ReadOnly = True
                rtbox_AddInfoR1ThreeTimes.BackColor = Color.White
                For J = 1 To DrawMsgNumR1ThreeTimes
                    rtbox_AddInfoR1ThreeTimes.AppendText(DrawMsgListR1ThreeTimes(J))
                    If J < DrawMsgNumR1ThreeTimes Then
                        rtbox_AddInfoR1ThreeTimes.AppendText(Environment.NewLine)
                    End If
                Next
                rtbox_AddInfoR1ThreeTimes.Width = 700
                If rtbox_AddInfoR1ThreeTimes.Lines.Length = 1 Then
                    rtbox_AddInfoR1ThreeTimes.Height = CInt(TwoOrMore * (TextboxMsmtWithLargeText.Height * rtbox_AddInfoR1ThreeTimes.Lines.Length))
                Else
                    rtbox_AddInfoR1ThreeTimes.Height = CInt(OneOrMore * (TextboxMsmtWithLargeText.Height * rtbox_AddInfoR1ThreeTimes.Lines.Length))
                End If

                '*** re-position for the start of the next part of the form
                HStart += rtbox_AddInfoR1ThreeTimes.Height + 10
            Else
                lbl_AddInfoR1ThreeTimes.Text = "No " & DisplayCompType(Comp.Type, False, True) & " ride against each other Three Times for this draw."
                '*** re-position for the start of the next part of the form
                HStart += StdLabelWithBufferText.Height + 10
                rtbox_AddInfoR1ThreeTimes.Visible = False
            End If
        End If

        '========================================================
        If Comp.NumSessions >= 2 Then
            lbl_AddInfoR1Twice.Visible = True
            HStart += (0 * StdLabelWithBufferText.Height)
            lbl_AddInfoR1Twice.Location = New Point(20, HStart)
            If DrawMsgNumR1Twice > 0 Then
                rtbox_AddInfoR1Twice.Clear()
                lbl_AddInfoR1Twice.Text = "The following " & DisplayCompType(Comp.Type, False, True) & " ride against each other twice. (" & DrawMsgNumR1Twice & ")"
                '*** re-position for the start of the next part of the form
                HStart += StdLabelWithBufferText.Height + 10
                rtbox_AddInfoR1Twice.Location = New Point(20, HStart)
                rtbox_AddInfoR1Twice.Visible = True

                rtbox_AddInfoR1Twice.ReadOnly = True
                rtbox_AddInfoR1Twice.BackColor = Color.White
                For J = 1 To DrawMsgNumR1Twice
                    rtbox_AddInfoR1Twice.AppendText(DrawMsgListR1Twice(J))
                    If J < DrawMsgNumR1Twice Then
                        rtbox_AddInfoR1Twice.AppendText(Environment.NewLine)
                    End If
                Next
                rtbox_AddInfoR1Twice.Width = 700
                If rtbox_AddInfoR1Twice.Lines.Length = 1 Then
                    rtbox_AddInfoR1Twice.Height = CInt(TwoOrMore * (TextboxMsmtWithLargeText.Height * rtbox_AddInfoR1Twice.Lines.Length))
                Else
                    rtbox_AddInfoR1Twice.Height = CInt(OneOrMore * (TextboxMsmtWithLargeText.Height * rtbox_AddInfoR1Twice.Lines.Length))
                End If

                '*** re-position for the start of the next part of the form
                HStart += rtbox_AddInfoR1Twice.Height + 10
            Else
                lbl_AddInfoR1Twice.Text = "No " & DisplayCompType(Comp.Type, False, True) & " ride against each other twice for this draw."
                '*** re-position for the start of the next part of the form
                HStart += StdLabelWithBufferText.Height + 10
                rtbox_AddInfoR1Twice.Visible = False
            End If
        End If

        '=== ***************************************************************************
        If EasyHeats() = True Then
            '========================================================
            If Comp.NumSessions = 4 Then
                lbl_AddInfoR2FourTimes.Visible = True
                HStart += (0 * StdLabelWithBufferText.Height)
                lbl_AddInfoR2FourTimes.Location = New Point(20, HStart)
                If DrawMsgNumR2FourTimes > 0 Then
                    rtbox_AddInfoR2FourTimes.Clear()
                    lbl_AddInfoR2FourTimes.Text = "The following " & DisplayCompType(Comp.Type, False, True) & " ride in a heat with one line less Four Times. (" & DrawMsgNumR2FourTimes & ")"
                    '*** re-position for the start of the next part of the form
                    HStart += StdLabelWithBufferText.Height + 10
                    rtbox_AddInfoR2FourTimes.Location = New Point(20, HStart)
                    rtbox_AddInfoR2FourTimes.Visible = True

                    rtbox_AddInfoR2FourTimes.ReadOnly = True
                    rtbox_AddInfoR2FourTimes.BackColor = Color.White
                    For J = 1 To DrawMsgNumR2FourTimes
                        rtbox_AddInfoR2FourTimes.AppendText(DrawMsgListR2FourTimes(J))
                        If J < DrawMsgNumR2FourTimes Then
                            rtbox_AddInfoR2FourTimes.AppendText(Environment.NewLine)
                        End If
                    Next
                    rtbox_AddInfoR2FourTimes.Width = 700
                    If rtbox_AddInfoR2FourTimes.Lines.Length = 1 Then
                        rtbox_AddInfoR2FourTimes.Height = CInt(TwoOrMore * (TextboxMsmtWithLargeText.Height * rtbox_AddInfoR2FourTimes.Lines.Length))
                    Else
                        rtbox_AddInfoR2FourTimes.Height = CInt(OneOrMore * (TextboxMsmtWithLargeText.Height * rtbox_AddInfoR2FourTimes.Lines.Length))
                    End If

                    '*** re-position for the start of the next part of the form
                    HStart += rtbox_AddInfoR2FourTimes.Height + 10
                Else
                    lbl_AddInfoR2FourTimes.Text = "No " & DisplayCompType(Comp.Type, False, True) & " ride in a heat with one line less Four Times."
                    '*** re-position for the start of the next part of the form
                    HStart += StdLabelWithBufferText.Height + 10
                    rtbox_AddInfoR2FourTimes.Visible = False
                End If
            End If

            '========================================================
            If Comp.NumSessions >= 3 Then
                lbl_AddInfoR2ThreeTimes.Visible = True
                HStart += (0 * StdLabelWithBufferText.Height)
                lbl_AddInfoR2ThreeTimes.Location = New Point(20, HStart)
                If DrawMsgNumR2ThreeTimes > 0 Then
                    rtbox_AddInfoR2ThreeTimes.Clear()
                    lbl_AddInfoR2ThreeTimes.Text = "The following " & DisplayCompType(Comp.Type, False, True) & " ride in a heat with one line less Three Times. (" & DrawMsgNumR2ThreeTimes & ")"
                    '*** re-position for the start of the next part of the form
                    HStart += StdLabelWithBufferText.Height + 10
                    rtbox_AddInfoR2ThreeTimes.Location = New Point(20, HStart)
                    rtbox_AddInfoR2ThreeTimes.Visible = True

                    rtbox_AddInfoR2ThreeTimes.ReadOnly = True
                    rtbox_AddInfoR2ThreeTimes.BackColor = Color.White
                    For J = 1 To DrawMsgNumR2ThreeTimes
                        rtbox_AddInfoR2ThreeTimes.AppendText(DrawMsgListR2ThreeTimes(J))
                        If J < DrawMsgNumR2ThreeTimes Then
                            rtbox_AddInfoR2ThreeTimes.AppendText(Environment.NewLine)
                        End If
                    Next
                    rtbox_AddInfoR2ThreeTimes.Width = 700
                    If rtbox_AddInfoR2ThreeTimes.Lines.Length = 1 Then
                        rtbox_AddInfoR2ThreeTimes.Height = CInt(TwoOrMore * (TextboxMsmtWithLargeText.Height * rtbox_AddInfoR2ThreeTimes.Lines.Length))
                    Else
                        rtbox_AddInfoR2ThreeTimes.Height = CInt(OneOrMore * (TextboxMsmtWithLargeText.Height * rtbox_AddInfoR2ThreeTimes.Lines.Length))
                    End If

                    '*** re-position for the start of the next part of the form
                    HStart += rtbox_AddInfoR2ThreeTimes.Height + 10
                Else
                    lbl_AddInfoR2ThreeTimes.Text = "No " & DisplayCompType(Comp.Type, False, True) & " ride in a heat with one line less Three Times."
                    '*** re-position for the start of the next part of the form
                    HStart += StdLabelWithBufferText.Height + 10
                    rtbox_AddInfoR2ThreeTimes.Visible = False
                End If
            End If

            '========================================================
            If Comp.NumSessions >= 2 Then
                lbl_AddInfoR2Twice.Visible = True
                HStart += (0 * StdLabelWithBufferText.Height)
                lbl_AddInfoR2Twice.Location = New Point(20, HStart)
                If DrawMsgNumR2Twice > 0 Then
                    rtbox_AddInfoR2Twice.Clear()
                    lbl_AddInfoR2Twice.Text = "The following " & DisplayCompType(Comp.Type, False, True) & " ride in a heat with one line less twice. (" & DrawMsgNumR2Twice & ")"
                    '*** re-position for the start of the next part of the form
                    HStart += StdLabelWithBufferText.Height + 10
                    rtbox_AddInfoR2Twice.Location = New Point(20, HStart)
                    rtbox_AddInfoR2Twice.Visible = True

                    rtbox_AddInfoR2Twice.ReadOnly = True
                    rtbox_AddInfoR2Twice.BackColor = Color.White
                    For J = 1 To DrawMsgNumR2Twice
                        rtbox_AddInfoR2Twice.AppendText(DrawMsgListR2Twice(J))
                        If J < DrawMsgNumR2Twice Then
                            rtbox_AddInfoR2Twice.AppendText(Environment.NewLine)
                        End If
                    Next
                    rtbox_AddInfoR2Twice.Width = 700
                    If rtbox_AddInfoR2Twice.Lines.Length = 1 Then
                        rtbox_AddInfoR2Twice.Height = CInt(TwoOrMore * (TextboxMsmtWithLargeText.Height * rtbox_AddInfoR2Twice.Lines.Length))
                    Else
                        rtbox_AddInfoR2Twice.Height = CInt(OneOrMore * (TextboxMsmtWithLargeText.Height * rtbox_AddInfoR2Twice.Lines.Length))
                    End If

                    '*** re-position for the start of the next part of the form
                    HStart += rtbox_AddInfoR2Twice.Height + 10
                Else
                    lbl_AddInfoR2Twice.Text = "No " & DisplayCompType(Comp.Type, False, True) & " ride in a heat with one line less twice."
                    '*** re-position for the start of the next part of the form
                    HStart += StdLabelWithBufferText.Height + 10
                    rtbox_AddInfoR2Twice.Visible = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empty text gives Lines.Length 0, which makes the print routine skip a section's messages.
    ''' </summary>
    Private Sub ClearAnalyzeInfo()
        lbl_AddInfoR1Twice.Text = ""
        lbl_AddInfoR1ThreeTimes.Text = ""
        lbl_AddInfoR1FourTimes.Text = ""
        lbl_AddInfoR1Twice.Visible = False
        lbl_AddInfoR1ThreeTimes.Visible = False
        lbl_AddInfoR1FourTimes.Visible = False

        rtbox_AddInfoR1Twice.Text = ""
        rtbox_AddInfoR1ThreeTimes.Text = ""
        rtbox_AddInfoR1FourTimes.Text = ""
        rtbox_AddInfoR1Twice.Visible = False
        rtbox_AddInfoR1ThreeTimes.Visible = False
        rtbox_AddInfoR1FourTimes.Visible = False

        lbl_AddInfoR2Twice.Text = ""
        lbl_AddInfoR2ThreeTimes.Text = ""
        lbl_AddInfoR2FourTimes.Text = ""
        lbl_AddInfoR2Twice.Visible = False
        lbl_AddInfoR2ThreeTimes.Visible = False
        lbl_AddInfoR2FourTimes.Visible = False

        rtbox_AddInfoR2Twice.Text = ""
        rtbox_AddInfoR2ThreeTimes.Text = ""
        rtbox_AddInfoR2FourTimes.Text = ""
        rtbox_AddInfoR2Twice.Visible = False
        rtbox_AddInfoR2ThreeTimes.Visible = False
        rtbox_AddInfoR2FourTimes.Visible = False
    End Sub

    ''' <summary>
    ''' Returns True when line counts differ between any two heats in any session: 6, 6, 5 gives
    ''' True and 6, 6, 6 gives False. Only heats 1 to Comp.NumHeats(1) are read in each session.
    ''' With no sessions or heats the seeds 0 and 9999 stay unequal and the result is True.
    ''' </summary>
    Private Function EasyHeats() As Boolean
        Dim MaxLines As Integer = 0
        Dim MinLines As Integer = 9999
        For s = 1 To Comp.NumSessions
            For h = 1 To Comp.NumHeats(1)
                If MaxLines < Comp.NumLines(s, h) Then
                    MaxLines = Comp.NumLines(s, h)
                End If
                If MinLines > Comp.NumLines(s, h) Then
                    MinLines = Comp.NumLines(s, h)
                End If
            Next
        Next
        If MaxLines <> MinLines Then
            Return True
        End If
        Return False
    End Function

    Private Sub InitializeDrawClassVariabels()
        '*** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** ***
        '*** a special analyse draw routine
        DrawClass.DrawType = "Normal"
        DrawClass.NumSessions = Comp.NumSessions
        DrawClass.NumHeatsSessions = Comp.NumHeats(1)
        DrawClass.MaxNumLines = Comp.MaxNumLines
        ' Line counts per heat come from session 1 only.
        ReDim DrawClass.NumLinesSessions(Comp.NumHeats(1))
        For h = 1 To Comp.NumHeats(1)
            DrawClass.NumLinesSessions(h) = Comp.NumLines(1, h)
        Next
        ReDim DrawClass.CurDraw(Comp.NumSessions, Comp.NumHeats(1), Comp.MaxNumLines)
        For s = 1 To Comp.NumSessions
            For h = 1 To Comp.NumHeats(1)
                For l = 1 To Comp.NumLines(s, h)
                    DrawClass.CurDraw(s, h, l) = CurDraw(s, h, l)
                Next
            Next
        Next
        DrawClass.DrawNumTot = DrawNumTot
        DrawClass.EasyHeats = EasyHeats()
        '*** input from a form not the draw class and change
        '*** not validated
        DrawClass.DrawValidationType = DrawValidationType
        ' Overrides the value just assigned, so the draw class always receives "1"c.
        DrawClass.DrawValidationType = "1"c
        '*** log file information
        DrawClass.spLogDir = spLogDir
        DrawClass.spLogFileDrawing = spLogFileDrawing
        DrawClass.spLogFileDrawTest = spLogFileDrawTest
        '*** weights to the draw numbers
        DrawClass.Weight3times = Weight3times
        DrawClass.Weight4times = Weight4times
        DrawClass.NumTPI = Comp.TotNumTPIs
        '*** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** *** ***
    End Sub

    Private Sub btn_PrintDrawAnalyze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintAnalyze.Click
        '*** Paper Dimensions
        Dim PaperHeight, TopMargin As Integer
        ' Holds the label size
        Dim FontSizeLabel As Integer
        Dim FontSizeContinued As Integer
        Dim FontSizeBodyText As Integer
        '*** Font names
        Dim FontLabel, FontContinued, FontBodyText As PdfSharp.Drawing.XFont
        ' Holds the spacing between lines in the label
        Dim LabelSpacing As Single

        Dim SpPaperHeader As String
        Dim PageCounter As Integer = 0

        Dim page As PdfSharp.Pdf.PdfPage
        '*** holds the graphics of each page
        Dim tmpGFX() As PdfSharp.Drawing.XGraphics

        Dim PDFDoc As PdfSharp.Pdf.PdfDocument = New PdfSharp.Pdf.PdfDocument
        Dim TotalPages As Integer

        '*** calculate Font sizes
        FontSizeLabel = 14
        FontSizeBodyText = 11
        FontSizeContinued = 9
        FontLabel = New PdfSharp.Drawing.XFont(spPaperFontName, FontSizeLabel, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
        FontBodyText = New PdfSharp.Drawing.XFont(spPaperFontName, FontSizeBodyText, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
        FontContinued = New PdfSharp.Drawing.XFont(spPaperFontName, FontSizeContinued, PdfSharp.Drawing.XFontStyleEx.BoldItalic)

        '*** Label spacing between two lines and Top Margin
        LabelSpacing = 1.2F
        '*** Top margin when printed in the A4 document
        TopMargin = 40

        SpPaperHeader = "Draw Analysis"
        PageCounter = 1
        TotalPages = 1

        '*** OLD DEFINES PAPER
        Dim PaperConv, PaperSizeV As Integer
        Dim PaperSizeH As Integer

        page = PDFDoc.AddPage()
        ' tmpGFX is indexed by page number from 1; slot 0 is unused.
        ReDim Preserve tmpGFX(PageCounter)
        tmpGFX(PageCounter) = PdfSharp.Drawing.XGraphics.FromPdfPage(page)

        ' PaperHeight comes from DefinePaper2 for the first page and is used for every page.
        DefinePaper2(page, "Portrait", PaperSizeH, PaperSizeV, PaperConv, PaperHeight)

        '*** print the name of the comp and the time this was printed on the page
        Dim PosHCounter As Integer = 150
        Dim StringMsg As String = lbl_AddInfoR1FourTimes.Text
        Dim LineCounter As Integer

        ' Lines.Length − 1 is −1 for an empty or hidden box, so the loop is skipped. The label is
        ' still drawn, as empty text for a hidden section, and still takes 20 units.
        Dim NumLines As Integer = rtbox_AddInfoR1FourTimes.Lines.Length - 1
        ' A break before a label does not repeat the label on the new page, because it is drawn
        ' right after.
        If PosHCounter + TopMargin > PaperHeight Then
            NewPageDrawInfo(PDFDoc, page, tmpGFX, FontLabel, FontContinued, StringMsg, PosHCounter, PageCounter, False)
        End If
        tmpGFX(PageCounter).DrawString(ValPrtTxt(StringMsg), FontLabel, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
        PosHCounter += 20
        '=== Four Times draw messages
        For LineCounter = 0 To NumLines
            tmpGFX(PageCounter).DrawString(ValPrtTxt(rtbox_AddInfoR1FourTimes.Lines(LineCounter)), FontBodyText, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
            '*** increment the vertical counter
            PosHCounter += CInt(LabelSpacing * FontSizeBodyText)
            ' A break inside the list happens only while lines remain, and the new page repeats
            ' the label.
            If PosHCounter + TopMargin > PaperHeight And LineCounter < NumLines Then
                NewPageDrawInfo(PDFDoc, page, tmpGFX, FontLabel, FontContinued, StringMsg, PosHCounter, PageCounter, True)
            End If
        Next
        If rtbox_AddInfoR1FourTimes.Lines.Length > 0 Then
            PosHCounter += 20
        End If

        '=== Three Times draw messages
        StringMsg = lbl_AddInfoR1ThreeTimes.Text
        NumLines = rtbox_AddInfoR1ThreeTimes.Lines.Length - 1
        If PosHCounter + TopMargin > PaperHeight Then
            NewPageDrawInfo(PDFDoc, page, tmpGFX, FontLabel, FontContinued, StringMsg, PosHCounter, PageCounter, False)
        End If
        tmpGFX(PageCounter).DrawString(ValPrtTxt(StringMsg), FontLabel, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
        PosHCounter += 20
        For LineCounter = 0 To NumLines
            tmpGFX(PageCounter).DrawString(ValPrtTxt(rtbox_AddInfoR1ThreeTimes.Lines(LineCounter)), FontBodyText, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
            '*** increment the vertical counter
            PosHCounter += CInt(LabelSpacing * FontSizeBodyText)
            If PosHCounter + TopMargin > PaperHeight And LineCounter < NumLines Then
                NewPageDrawInfo(PDFDoc, page, tmpGFX, FontLabel, FontContinued, StringMsg, PosHCounter, PageCounter, True)
            End If
        Next
        If rtbox_AddInfoR1ThreeTimes.Lines.Length > 0 Then
            PosHCounter += 20
        End If

        '=== Twice draw messages
        StringMsg = lbl_AddInfoR1Twice.Text
        NumLines = rtbox_AddInfoR1Twice.Lines.Length - 1
        If PosHCounter + TopMargin > PaperHeight Then
            NewPageDrawInfo(PDFDoc, page, tmpGFX, FontLabel, FontContinued, StringMsg, PosHCounter, PageCounter, False)
        End If
        tmpGFX(PageCounter).DrawString(ValPrtTxt(StringMsg), FontLabel, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
        PosHCounter += 20
        For LineCounter = 0 To NumLines
            tmpGFX(PageCounter).DrawString(ValPrtTxt(rtbox_AddInfoR1Twice.Lines(LineCounter)), FontBodyText, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
            '*** increment the vertical counter
            PosHCounter += CInt(LabelSpacing * FontSizeBodyText)
            If PosHCounter + TopMargin > PaperHeight And LineCounter < NumLines Then
                NewPageDrawInfo(PDFDoc, page, tmpGFX, FontLabel, FontContinued, StringMsg, PosHCounter, PageCounter, True)
            End If
        Next
        If rtbox_AddInfoR1Twice.Lines.Length > 0 Then
            PosHCounter += 20
        End If

        '=== One line less Four Times draw messages
        StringMsg = lbl_AddInfoR2FourTimes.Text
        NumLines = rtbox_AddInfoR2FourTimes.Lines.Length - 1
        If PosHCounter + TopMargin > PaperHeight Then
            NewPageDrawInfo(PDFDoc, page, tmpGFX, FontLabel, FontContinued, StringMsg, PosHCounter, PageCounter, False)
        End If
        tmpGFX(PageCounter).DrawString(ValPrtTxt(StringMsg), FontLabel, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
        PosHCounter += 20
        For LineCounter = 0 To NumLines
            tmpGFX(PageCounter).DrawString(ValPrtTxt(rtbox_AddInfoR2FourTimes.Lines(LineCounter)), FontBodyText, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
            '*** increment the vertical counter
            PosHCounter += CInt(LabelSpacing * FontSizeBodyText)
            If PosHCounter + TopMargin > PaperHeight And LineCounter < NumLines Then
                NewPageDrawInfo(PDFDoc, page, tmpGFX, FontLabel, FontContinued, StringMsg, PosHCounter, PageCounter, True)
            End If
        Next
        If rtbox_AddInfoR2FourTimes.Lines.Length > 0 Then
            PosHCounter += 20
        End If

        '=== One line less Three Times draw messages
        StringMsg = lbl_AddInfoR2ThreeTimes.Text
        NumLines = rtbox_AddInfoR2ThreeTimes.Lines.Length - 1
        If PosHCounter + TopMargin > PaperHeight Then
            NewPageDrawInfo(PDFDoc, page, tmpGFX, FontLabel, FontContinued, StringMsg, PosHCounter, PageCounter, False)
        End If
        tmpGFX(PageCounter).DrawString(ValPrtTxt(StringMsg), FontLabel, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
        PosHCounter += 20
        For LineCounter = 0 To NumLines
            tmpGFX(PageCounter).DrawString(ValPrtTxt(rtbox_AddInfoR2ThreeTimes.Lines(LineCounter)), FontBodyText, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
            '*** increment the vertical counter
            PosHCounter += CInt(LabelSpacing * FontSizeBodyText)
            If PosHCounter + TopMargin > PaperHeight And LineCounter < NumLines Then
                NewPageDrawInfo(PDFDoc, page, tmpGFX, FontLabel, FontContinued, StringMsg, PosHCounter, PageCounter, True)
            End If
        Next
        If rtbox_AddInfoR2ThreeTimes.Lines.Length > 0 Then
            PosHCounter += 20
        End If

        '=== One line less Twice draw messages
        StringMsg = lbl_AddInfoR2Twice.Text
        NumLines = rtbox_AddInfoR2Twice.Lines.Length - 1
        If PosHCounter + TopMargin > PaperHeight Then
            NewPageDrawInfo(PDFDoc, page, tmpGFX, FontLabel, FontContinued, StringMsg, PosHCounter, PageCounter, False)
        End If
        tmpGFX(PageCounter).DrawString(ValPrtTxt(StringMsg), FontLabel, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
        PosHCounter += 20
        For LineCounter = 0 To NumLines
            tmpGFX(PageCounter).DrawString(ValPrtTxt(rtbox_AddInfoR2Twice.Lines(LineCounter)), FontBodyText, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
            '*** increment the vertical counter
            PosHCounter += CInt(LabelSpacing * FontSizeBodyText)
            If PosHCounter + TopMargin > PaperHeight And LineCounter < NumLines Then
                NewPageDrawInfo(PDFDoc, page, tmpGFX, FontLabel, FontContinued, StringMsg, PosHCounter, PageCounter, True)
            End If
        Next

        ' Header and footer are drawn after all pages exist, so each footer can show the total
        ' page count.
        TotalPages = PageCounter

        '*** for loop
        For PageCounter = 1 To TotalPages
            '===================================================
            '*** Write the heading and the footer to each page
            WritePaperHeader5(tmpGFX(PageCounter), SpPaperHeader, True, True)
            WritePaperFooter2(tmpGFX(PageCounter), PageCounter, TotalPages, PaperSizeH, PaperSizeV)
            '===================================================
        Next

        ' Errors while saving are shown as a message; the drawing above is outside this Try.
        Try
            '=== Create a directory on the drive
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)

            '*** Get the full Path name
            spFullPrintName = spFullPrintFolderName & SpPaperHeader & ".pdf"
            PDFDoc.Save(spFullPrintName)
            DumpLogosToFile(SpPaperHeader)
            MsgBox("The " & SpPaperHeader & " has been printed to " & spFullPrintName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the continuation note at the current position on the old page, adds a page, and
    ''' resets PosHCounter to 150, the same start as the first page. PageNumber and gfx are returned
    ''' to the caller by reference.
    ''' </summary>
    Private Sub NewPageDrawInfo(ByRef PDFDoc As PdfSharp.Pdf.PdfDocument, ByRef Page As PdfSharp.Pdf.PdfPage, ByRef gfx() As PdfSharp.Drawing.XGraphics, ByVal FontLabel As PdfSharp.Drawing.XFont, ByVal FontContinued As PdfSharp.Drawing.XFont, ByVal LabelText As String, ByRef PosHCounter As Integer, ByRef PageNumber As Integer, ByVal PrintLabel As Boolean)
        '*** print a footer onto the page saying continued on the next page.
        '*** Code is similar to the print detail
        gfx(PageNumber).DrawString("continued on next page....", FontContinued, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)

        '*** Increment the page number for the next time
        PageNumber += 1

        '*** Add a page to the document
        Page = PDFDoc.AddPage()

        Select Case GP_PaperType
            Case "A4"
                Page.Size = PdfSharp.PageSize.A4
            Case "Letter"
                Page.Size = PdfSharp.PageSize.Letter
            ' An unknown GP_PaperType only shows a message; the page keeps the size it was created
            ' with.
            Case Else
                MsgBox("Invalid Paper Type Value in Definepaper: " & GP_PaperType)
        End Select

        ' Preserve keeps the graphics of earlier pages, which the header and footer loop draws on.
        ReDim Preserve gfx(PageNumber)
        gfx(PageNumber) = PdfSharp.Drawing.XGraphics.FromPdfPage(Page)

        '*** We also need to print the labels to show which item you are printing to.
        PosHCounter = 150
        If PrintLabel = True Then
            gfx(PageNumber).DrawString(ValPrtTxt(LabelText), FontLabel, PdfSharp.Drawing.XBrushes.Black, spPaperMargin, PosHCounter, PdfSharp.Drawing.XStringFormats.TopLeft)
            '*** increment the vertical counter
            PosHCounter += 20
        End If
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Also handles btn_PrintAnalyze.Click; the PDF is made by btn_PrintDrawAnalyze_Click.
    ''' </summary>
    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintAnalyze.Click

    End Sub
End Class
