Imports System.IO

Class BackgroundDrawClass
    ''' <summary>
    ''' DrawComplete hands back the BestDrawSoFar array after the run, DisplayStatus carries a
    ''' percent step and the draw index, and DisplayStatusBD carries only the draw index.
    ''' </summary>
    Public Event DrawComplete(ByVal BestDrawSoFar As Integer(,,))
    Public Event DisplayStatus(ByVal PercentCounter As Short, ByVal DrawNum As Integer)
    Public Event DisplayStatusBD(ByVal DrawNum As Integer)

    Public DrawType As String     '1 = Best Draw, 0 = Any Draw
    Public DrawNumTot As Integer
    Public EasyHeats As Boolean
    Public DrawValidationType As Char    '1 or 2 (Rule 1 or 2)
    Public spLogDir As String
    Public spLogFileDrawing As String
    Public spLogFileDrawTest As String

    Public NumSessions As Short
    Public NumHeatsSessions As Short
    ''' <summary>
    ''' Lines per heat, indexed from 1 by heat number; the same count is used for that heat in every
    ''' session.
    ''' </summary>
    Public NumLinesSessions() As Short
    Public MaxNumLines As Short
    ''' <summary>
    ''' Indexed (session, heat, line) and holding participant numbers; every loop here starts at 1,
    ''' so index 0 of each dimension stays unused. It is filled before Draw234Sessions, which then
    ''' keeps changing it in place.
    ''' </summary>
    Public CurDraw(,,) As Integer

    ''' <summary>
    ''' Multipliers for pairings or placements that repeat three and four times when NewR1Num and
    ''' NewR2Num are formed; a plain repeat counts 1.
    ''' </summary>
    Public Weight3times As Integer
    Public Weight4times As Integer
    Public NumTPI As Integer

    Dim ThreedDrawStartTime As DateTime
    Dim ThreedDrawStopTime As DateTime
    Dim ThreedDrawElapsedTime As TimeSpan

    Public LogFileProd As StreamWriter
    Public LogFileTest As StreamWriter

    ''' <summary>
    ''' Scores of the draw held in BestDrawSoFar, where lower is better; both are reset to 32767 at
    ''' the start of a run so the first scored draw normally replaces them.
    ''' </summary>
    Public BestR1NumSoFar As Integer
    Public BestR2NumSoFar As Integer
    Dim NewR1Num As Integer 'Used in the Current draw (Not the Best)
    Dim NewR2Num As Integer
    Dim tmp2times, tmp3times, tmp4times As Integer

    ''' <summary>
    ''' List is scratch shared by the BuildList and ValidateList methods: slot 0 holds a 0 sentinel
    ''' and slots 1..ListI hold the sorted values, so it is only meaningful right after a BuildList
    ''' call.
    ''' </summary>
    Public ListI As Integer
    Public List As New ArrayList
    Public BestDrawSoFar(,,) As Integer

    Dim CurrentTeamsHeat As Integer
    ''' <summary>
    ''' Loop start indexes for lines, heats and sessions; all are 1 and nothing here changes them.
    ''' </summary>
    Dim spFirstLine As Short = 1
    Dim spFirstHeat As Short = 1
    Dim FirstSession As Short = 1
    Dim TeamFound As Boolean
    Dim Twice As Boolean
    Dim ThreeTimes As Boolean
    Dim FourTimes = False
    Dim CurDrawR1Num_Twice As Short
    Dim CurDrawR1Num_ThreeTimes As Short
    Dim CurDrawR1Num_FourTimes As Short
    Dim CurDrawR2Num_Twice As Short
    Dim CurDrawR2Num_ThreeTimes As Short
    Dim CurDrawR2Num_FourTimes As Short

    Dim DrawNumP As Integer
    Dim Partisipant As Short
    Dim PercentCounter As Short
    Dim R1BD As Short
    Dim R2BD As Short
    Dim BestDraw As Boolean

    ''' <summary>
    ''' Runs DrawNumTot random steps: each step swaps one pair per session in CurDraw, rescores it,
    ''' and keeps a copy whenever it beats the best so far. Changes accumulate, so each step starts
    ''' from the draw left by the previous step, not from the initial one.
    ''' </summary>
    Public Sub Draw234Sessions()
        BestDraw = False
        If BestDraw = True Then
            LoadBestDrawNumbers(R1BD, R2BD)
        End If

        ' CreateText overwrites any existing file, and the directory is joined to the file name
        ' without a separator, so spLogDir must end with its own path separator.
        LogFileProd = IO.File.CreateText(spLogDir & spLogFileDrawing)
        LogFileTest = IO.File.CreateText(spLogDir & spLogFileDrawTest)

        ' ReDim takes upper bounds, so the array covers sessions, heats and lines from 1; heats
        ' with fewer lines leave their trailing slots at 0.
        ReDim BestDrawSoFar(NumSessions, NumHeatsSessions, MaxNumLines)
        PercentCounter = 0
        BestR1NumSoFar = &H7FFF
        BestR2NumSoFar = &H7FFF

        Dim I, J, PrgShow As Integer

        If BestDraw = False Then
            ' Integer assignment rounds the quotient: 1,000 draws gives 10, so DisplayStatus is
            ' raised every 10 draws and PercentCounter ends at 100. With 50 or fewer draws it
            ' rounds to 0, and J, which is at least 1 after its increment, never matches, so no
            ' progress is reported.
            PrgShow = DrawNumTot / 100
            J = 0
        Else
            PrgShow = 10000
            J = 0
        End If
        ThreedDrawStartTime = Now()

        Dim StrLines As String = ""
        For I = 1 To NumHeatsSessions
            StrLines = StrLines & CStr(NumLinesSessions(I)) & " "
        Next
        LogDrawProd("Num Scheduled Draws: " & M4.PrepareNumForPrint(DrawNumTot, False, True, 14))
        LogDrawProd("")
        LogDrawProd("Num Teams/Pairs/Individuals: " & CStr(NumTPI))
        LogDrawProd("Sessions: " & CStr(NumSessions) & ", Heats: " & CStr(NumHeatsSessions) & ", Number of Lines: " & StrLines)
        LogDrawProd("")
        LogDrawProd("")
        LogDrawProd("Starting: " & TimeOfDay)
        LogDrawProd("")
        ' Seeds Rnd from the system timer; it is reseeded at each progress step as well.
        Randomize()

        For I = 1 To DrawNumTot
            DrawNumP = I
            ' CurDraw is changed before scoring, so the draw scored and possibly kept is the one
            ' this step just produced.
            Swop_All_Sessions_Once()

            Rule1_ValidateList()
            ' Without EasyHeats the Rule 2 score and counts are zero, so both rules then order
            ' draws by the Rule 1 score alone.
            If EasyHeats = True Then
                Rule2_ValidateList()
            Else
                NewR2Num = 0
                CurDrawR2Num_Twice = 0
                CurDrawR2Num_ThreeTimes = 0
                CurDrawR2Num_FourTimes = 0
            End If
            If BestDraw = False Then
                ' DrawValidationType picks which score leads; any value other than "1" or "2"
                ' means no draw is kept.
                Select Case DrawValidationType
                    Case "1"
                        Find_Best_Draw_Rule1()
                    Case "2"
                        Find_Best_Draw_Rule2()
                End Select

                J = J + 1
                If J = PrgShow Then
                    J = 0
                    PercentCounter = PercentCounter + 1
                    RaiseEvent DisplayStatus(PercentCounter, I)
                    Randomize()
                End If

            Else
                ' Reports a draw whose scores reach both targets from LoadBestDrawNumbers, without
                ' keeping it.
                If NewR1Num <= R1BD And NewR2Num <= R2BD Then
                    MsgBox("We have found the Best Draw: " & CStr(NewR1Num) & " / " & CStr(NewR2Num))
                End If

                J = J + 1
                If J = PrgShow Then
                    J = 0
                    RaiseEvent DisplayStatusBD(I)
                    Randomize()
                End If
            End If
        Next I

        ThreedDrawStopTime = Now()
        ThreedDrawElapsedTime = ThreedDrawStopTime.Subtract(ThreedDrawStartTime)

        LogDrawProd("")
        LogDrawProd("Total randome Draws processed: " & M4.PrepareNumForPrint(DrawNumTot, False, True, 14))
        LogDrawProd("Total time used:                               " & ThreedDrawElapsedTime.Days & " days," & ThreedDrawElapsedTime.Hours & " hours," & ThreedDrawElapsedTime.Minutes & " minutes," & ThreedDrawElapsedTime.Seconds & " seconds," & ThreedDrawElapsedTime.Milliseconds & " milliseconds.")

        LogFileProd.Close()
        LogFileTest.Close()

        RaiseEvent DrawComplete(BestDrawSoFar)
    End Sub

    ''' <summary>
    ''' Builds, for one participant, the sorted list of everyone who shared a heat with them across
    ''' sessions: session 1 uses the heat passed in, later sessions locate the heat by scanning. A
    ''' value appearing n times means that pair met n times.
    ''' </summary>
    Public Sub Rule1_BuildList(ByVal CurrentTeam As Integer, ByVal InitialHeat As Integer)
        List.Clear()
        List.Add(0) 'Add Zero (0) indicating the start of the List

        CurrentTeamsHeat = InitialHeat
        For J As Byte = spFirstLine To NumLinesSessions(CurrentTeamsHeat)
            If CurrentTeam <> CurDraw(1, CurrentTeamsHeat, J) Then List.Add(CurDraw(1, CurrentTeamsHeat, J))
        Next J
        ' If the participant is absent from a session, TeamFound stays False and CurrentTeamsHeat
        ' keeps the previous session's heat number, whose members are then read from this session.
        TeamFound = False
        ' Byte loop counters limit heat and line numbers to 255.
        For I As Byte = spFirstHeat To NumHeatsSessions
            For J As Byte = spFirstLine To NumLinesSessions(I)
                If CurrentTeam = CurDraw(2, I, J) Then
                    CurrentTeamsHeat = I
                    TeamFound = True
                    Exit For
                End If
            Next J
            If TeamFound = True Then Exit For
        Next I
        For J As Byte = spFirstLine To NumLinesSessions(CurrentTeamsHeat)
            If CurrentTeam <> CurDraw(2, CurrentTeamsHeat, J) Then List.Add(CurDraw(2, CurrentTeamsHeat, J))
        Next J

        If NumSessions > 2 Then
            TeamFound = False
            For I As Byte = spFirstHeat To NumHeatsSessions
                For J As Byte = spFirstLine To NumLinesSessions(I)
                    If CurrentTeam = CurDraw(3, I, J) Then
                        CurrentTeamsHeat = I
                        TeamFound = True
                        Exit For
                    End If
                Next J
                If TeamFound = True Then Exit For
            Next I
            For J As Byte = spFirstLine To NumLinesSessions(CurrentTeamsHeat)
                If CurrentTeam <> CurDraw(3, CurrentTeamsHeat, J) Then List.Add(CurDraw(3, CurrentTeamsHeat, J))
            Next J
        End If

        If NumSessions > 3 Then
            TeamFound = False
            For I As Byte = spFirstHeat To NumHeatsSessions
                For J As Byte = spFirstLine To NumLinesSessions(I)
                    If CurrentTeam = CurDraw(4, I, J) Then
                        CurrentTeamsHeat = I
                        TeamFound = True
                        Exit For
                    End If
                Next J
                If TeamFound = True Then Exit For
            Next I
            For J As Byte = spFirstLine To NumLinesSessions(CurrentTeamsHeat)
                If CurrentTeam <> CurDraw(4, CurrentTeamsHeat, J) Then List.Add(CurDraw(4, CurrentTeamsHeat, J))
            Next J
        End If

        ' Sorting places repeated partners next to each other, which the run counting in
        ' Rule1_ValidateList relies on; the 0 sentinel sorts into slot 0 as long as participant
        ' numbers are not negative.
        Try
            List.Sort()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ListI = List.Count - 1 'Don't forget that we added 0 to the List - +1 offcourse
    End Sub

    ''' <summary>
    ''' Rule 1 score: for each participant in session 1, builds their partner list and counts runs
    ''' of equal neighbours. Every pair is seen from both members' lists, so each count comes out
    ''' doubled and is halved in the score.
    ''' </summary>
    Public Sub Rule1_ValidateList()
        Dim I, J, K As Integer
        CurDrawR1Num_Twice = 0
        CurDrawR1Num_ThreeTimes = 0
        CurDrawR1Num_FourTimes = 0

        For I = spFirstHeat To NumHeatsSessions
            For J = spFirstLine To NumLinesSessions(I)

                Partisipant = CurDraw(1, I, J)
                Rule1_BuildList(Partisipant, I)
                Twice = False
                ThreeTimes = False
                FourTimes = False

                ' The 2nd equal value adds a Twice, the 3rd converts it to a ThreeTimes (Twice -1,
                ' Three +1), the 4th converts that to a FourTimes. Example: list 0,3,5,5,7,7,7
                ' gives Twice 1 and ThreeTimes 1, because 5 met twice and 7 met three times.
                For K = 1 To ListI - 1
                    If List(K) = List(K + 1) Then ' It happens twice; if K and K+1 are the same again it happens 3 (Three) times
                        If ThreeTimes = True Then
                            FourTimes = True
                            ThreeTimes = False
                        Else
                            If Twice = True Then
                                ThreeTimes = True
                                Twice = False
                            Else
                                Twice = True
                            End If
                        End If
                    Else ' No duplicate
                        Twice = False
                        ThreeTimes = False
                        FourTimes = False
                    End If

                    If FourTimes Then
                        CurDrawR1Num_FourTimes = CurDrawR1Num_FourTimes + 1
                        CurDrawR1Num_ThreeTimes = CurDrawR1Num_ThreeTimes - 1
                    ElseIf ThreeTimes = True Then ' Third time the duplicate came up
                        CurDrawR1Num_ThreeTimes = CurDrawR1Num_ThreeTimes + 1
                        CurDrawR1Num_Twice = CurDrawR1Num_Twice - 1
                    ElseIf Twice = True Then
                        CurDrawR1Num_Twice = CurDrawR1Num_Twice + 1
                    End If
                Next K
            Next J
        Next I
        ' Because pairs are counted from both sides, an odd total means the lists disagree; the
        ' message is only a warning and scoring continues.
        If CurDrawR1Num_Twice Mod 2 <> 0 Then
            MsgBox("Result for Rule 1 (Twice) is ODD!!!!")
        End If
        If CurDrawR1Num_ThreeTimes Mod 2 <> 0 Then
            MsgBox("Result for Rule 1 (ThreeTimes) is ODD!!!!")
        End If
        ' Example: Twice 4, ThreeTimes 2, FourTimes 0 and Weight3times 3 give 4/2 + 3*(2/2) = 5;
        ' CInt rounds any half result to even.
        NewR1Num = CInt(CurDrawR1Num_Twice / 2 + Weight3times * (CurDrawR1Num_ThreeTimes / 2) + Weight4times * (CurDrawR1Num_FourTimes / 2))   '   weight of a team repeated three times.
    End Sub

    ''' <summary>
    ''' Collects every participant placed in a heat with fewer lines than MaxNumLines, over all
    ''' sessions, skipping full-size heats. A value appearing n times means that participant sat in
    ''' such a heat in n sessions.
    ''' </summary>
    Public Sub Rule2_BuildList()
        Dim I As Integer
        Dim J As Short

        List.Clear()
        List.Add(0) 'Add Zero (0) indicating the start of the List

        For K As Integer = FirstSession To NumSessions
            For I = spFirstHeat To NumHeatsSessions
                If NumLinesSessions(I) < MaxNumLines Then
                    For J = spFirstLine To NumLinesSessions(I)
                        List.Add(CurDraw(K, I, J))
                    Next J
                End If

            Next I
        Next K
        Try
            List.Sort()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ListI = List.Count - 1 'Don't forget that we added 0 to the List - +1 offcourse
    End Sub
    ''' <summary>
    ''' Rule 2 score: counts repeats in the Rule2_BuildList result with the same run states as Rule
    ''' 1. A participant appears once per session in which they sit in such a heat, so nothing is
    ''' doubled and no halving is applied.
    ''' </summary>
    Public Sub Rule2_ValidateList()
        Dim I As Integer
        CurDrawR2Num_Twice = 0
        CurDrawR2Num_ThreeTimes = 0
        CurDrawR2Num_FourTimes = 0
        Rule2_BuildList()
        Twice = False
        ThreeTimes = False
        FourTimes = False

        For I = 1 To ListI - 1
            If List(I) = List(I + 1) Then ' It happens twice; if I and I+1 are the same again it happens 3 (Three) times
                If ThreeTimes = True Then
                    FourTimes = True
                    ThreeTimes = False
                Else
                    If Twice = True Then
                        ThreeTimes = True
                        Twice = False
                    Else
                        Twice = True
                    End If
                End If
            Else ' No duplicate
                Twice = False
                ThreeTimes = False
                FourTimes = False
            End If

            If FourTimes Then
                CurDrawR2Num_FourTimes = CurDrawR2Num_FourTimes + 1
                CurDrawR2Num_ThreeTimes = CurDrawR2Num_ThreeTimes - 1
            ElseIf ThreeTimes = True Then ' Third time the duplicate came up
                CurDrawR2Num_ThreeTimes = CurDrawR2Num_ThreeTimes + 1
                CurDrawR2Num_Twice = CurDrawR2Num_Twice - 1
            ElseIf Twice = True Then
                CurDrawR2Num_Twice = CurDrawR2Num_Twice + 1
            End If
        Next I
        ' Example: Twice 3, ThreeTimes 1, FourTimes 0 and Weight3times 3 give 3 + 3 = 6.
        NewR2Num = CurDrawR2Num_Twice + Weight3times * CurDrawR2Num_ThreeTimes + Weight4times * CurDrawR2Num_FourTimes
    End Sub

    ''' <summary>
    ''' Compares (Rule 1, Rule 2) in that order: a new 5/2 replaces a best of 5/3, a new 6/0 does
    ''' not, and an exact tie keeps the earlier draw.
    ''' </summary>
    Public Sub Find_Best_Draw_Rule1()
        If NewR1Num < BestR1NumSoFar Then
            BetterDrawFound("1")
        Else
            If NewR1Num = BestR1NumSoFar Then
                If NewR2Num < BestR2NumSoFar Then
                    BetterDrawFound("1")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same comparison with the order swapped: Rule 2 decides and Rule 1 breaks ties.
    ''' </summary>
    Public Sub Find_Best_Draw_Rule2()
        If NewR2Num < BestR2NumSoFar Then
            BetterDrawFound("2")
        Else
            If NewR2Num = BestR2NumSoFar Then
                If NewR1Num < BestR1NumSoFar Then
                    BetterDrawFound("2")
                End If
            End If
        End If
    End Sub

    Private Sub XFind_Best_Draw_BalancedX()
    End Sub

    ''' <summary>
    ''' Copies CurDraw cell by cell rather than assigning the array, because CurDraw keeps changing
    ''' on later steps and a shared reference would follow those changes.
    ''' </summary>
    Private Sub BetterDrawFound(ByVal DrawType As Char)
        Dim I As Short
        Dim J As Short
        Dim K As Short

        For I = 1 To NumSessions 'Max
            For J = 1 To NumHeatsSessions
                For K = 1 To NumLinesSessions(J)
                    BestDrawSoFar(I, J, K) = CurDraw(I, J, K)
                Next K
            Next J
        Next I
        BestR1NumSoFar = NewR1Num
        BestR2NumSoFar = NewR2Num
        LogTheDraw(DrawNumP, BestR1NumSoFar, BestR2NumSoFar, BestDrawSoFar)
    End Sub

    Public Sub Swop_All_Sessions_Once()
        Dim I, J, K, L, M As Short
        Dim T As Byte
        If NumHeatsSessions = 2 Then
            I = 1
            J = 2
        Else
            ' With more than two heats the starting heat is random and J is the next heat,
            ' wrapping to 1.
            I = Draw(NumHeatsSessions)
            If I + 1 <= NumHeatsSessions Then
                J = I + 1
            Else
                J = 1
            End If
        End If

        For T = 1 To NumSessions
            K = Draw(NumLinesSessions(I))
            L = Draw(NumLinesSessions(J))

            M = CurDraw(T, I, K)
            CurDraw(T, I, K) = CurDraw(T, J, L)
            CurDraw(T, J, L) = M

            ' The heat pair then shifts by one for the next session: with 4 heats and I = 3,
            ' session 1 swaps between heats 3 and 4, session 2 between 4 and 1, session 3 between
            ' 1 and 2.
            If NumHeatsSessions > 2 Then
                I = J
                If J + 1 <= NumHeatsSessions Then
                    J = J + 1
                Else
                    J = 1
                End If
            End If
        Next T
    End Sub

    Public Function Draw(ByVal X As Integer) As Integer
        ' Rnd returns a value in [0, 1), so the result is a whole number from 1 to X; the check
        ' below pulls it back to X if Single rounding makes the product reach X + 1.
        Draw = Int(X * Rnd() + 1)
        If Draw > X Then Draw = Draw - 1
    End Function

    Private Sub LogDrawProd(ByVal LogLine As String)
        LogFileProd.WriteLine(LogLine)
    End Sub
    Private Sub LogDrawTest(ByVal LogLine As String)
        LogFileProd.WriteLine(LogLine)
        LogFileTest.WriteLine(LogLine)
    End Sub

    ''' <summary>
    ''' Logs a better draw: one summary line with the scores, the raw repeat counts (Rule 1 counts
    ''' halved to match its score) and the elapsed time, then one line per session listing each
    ''' heat's participants separated by " - ".
    ''' </summary>
    Private Sub LogTheDraw(ByVal DrawNum As Integer, ByVal BestR1 As Integer, ByVal BestR2 As Integer, ByVal TheDraw(,,) As Integer)
        Dim I As Byte
        Dim J As Byte
        Dim R1T As Short = CShort(CurDrawR1Num_Twice / 2)
        Dim R1TT As Short = CShort(CurDrawR1Num_ThreeTimes / 2)
        Dim R1FT As Short = CShort(CurDrawR1Num_FourTimes / 2)
        Dim R2T As Short = CurDrawR2Num_Twice
        Dim R2TT As Short = CurDrawR2Num_ThreeTimes
        Dim R2FT As Short = CurDrawR2Num_FourTimes
        Dim K As Byte
        Dim Lines As String
        Dim D, H, M, S As Integer

        Dim ttd As TimeSpan
        ' Each time part comes from its own Now reading, and Seconds, Minutes, Hours and Days are
        ' components of the span, not totals.
        Dim stopTime As DateTime = Now
        ttd = stopTime.Subtract(ThreedDrawStartTime)
        S = ttd.Seconds

        stopTime = Now
        ttd = stopTime.Subtract(ThreedDrawStartTime)
        M = ttd.Minutes

        stopTime = Now
        ttd = stopTime.Subtract(ThreedDrawStartTime)
        H = ttd.Hours

        stopTime = Now
        ttd = stopTime.Subtract(ThreedDrawStartTime)
        D = ttd.Days

        LogDrawProd(M4.PrepareNumForPrint(DrawNum, True, True, 12) & " -- " & M4.PrepareNumForPrint(BestR1, True, False, 5) & "/" & M4.PrepareNumForPrint(BestR2, True, False, 5) & " --- (" & CStr(R1T) & " / " & CStr(R1TT) & " / " & CStr(R1FT) & ") ---- (" & CStr(R2T) & " / " & CStr(R2TT) & " / " & CStr(R2FT) & ") ---- (" & CStr(D) & " days, " & CStr(H) & " hours, " & CStr(M) & " min, " & CStr(S) & " sec) ------------- Better Draw Found")
        For I = 1 To NumSessions
            Lines = "                              "
            For J = 1 To NumHeatsSessions
                For K = 1 To NumLinesSessions(J)
                    Lines = Lines & M4.PrepareNumForPrint(TheDraw(I, J, K), True, False, 3) & " "
                Next K
                Lines = Lines + " - "
            Next J
            LogDrawProd(Lines)
        Next I
        LogDrawProd("")
    End Sub

    ''' <summary>
    ''' Fills entry 1 of M13.BD with fixed values and returns fixed targets of 10 and 10 through R1
    ''' and R2, which Draw234Sessions compares with NewR1Num and NewR2Num in its best-draw branch.
    ''' </summary>
    Private Sub LoadBestDrawNumbers(ByRef R1 As Short, ByRef R2 As Short)
        'We are doing this to renew the draw every year.
        Dim J As Integer
        J = 10
        ReDim M13.BD(J)

        M13.BD(1).Lines(1) = 5
        M13.BD(1).Lines(2) = 4
        M13.BD(1).Lines(3) = 4
        M13.BD(1).R1Num = 14
        M13.BD(1).R2Num = 10

        R1 = 10
        R2 = 10
    End Sub
End Class
