' Builds the heat, race and status tables for the semi-final and final sessions of a competition
' held in Comp, then saves them to the competition file. FinalLines, ConfigureOssArrays,
' ConfigureOssArrays2 and ResetFinals all share one fill rule: a semi-final or final heat with
' zero races takes the race list of an earlier heat of the same session. They also refill the
' per-line hat colours from the predefined sequence. PrepareLowerFinals appends lower-final heats
' to the session after the last session and sizes their line counts from the semi-final and
' last-session TPI counts. The form-level counters below bound the loops and choose which heat is
' reloaded afterwards.
Partial Public Class frm_OSS

    ''' <summary>
    ''' Session and heat shown on the form; ResetFinals passes this pair to LoadHeat so the same
    ''' heat is shown again after the tables change.
    ''' </summary>
    Dim CurrentlyDisplayedSession As Integer
    Dim CurrentlyDisplayedHeat As Integer
    Dim CurrentlyDisplayedTB As Integer
    Dim DisplayedUnit As String
    Dim MaxUsedHeats As Integer
    Dim MaxUsedRaces As Integer
    Dim MaxUsedLines As Integer

    Private Sub FinalLines()

        MsgBox("Do Not Use")
        End

        'first line is semi-finals


        If Comp.NumFinals > 0 Then
            ' Final letters are rebuilt only when at least one final exists, starting from the
            ' first final session.
            ReCreateFinalLetters(Comp.FirstFinal)
        End If

        ' The three hat-colour tables are cleared and then refilled by line number, so line L
        ' always gets entry L of the predefined name, short code and colour sequences.
        Comp.ClearDict("OSSTPIHatColName")
        Comp.ClearDict("OSSTPIHatColShortCode")
        Comp.ClearDict("OSSTPIHatColor")
        For L = 1 To MaxUsedLines

            Comp.OSSTPIHatColName(L) = spPreDefHatColSeqName(L)
            Comp.OSSTPIHatColShortCode(L) = spPreDefHatColSeqShortCode(L)
            Comp.OSSTPIHatColor(L) = spPreDefHatColSeqColour(L)

        Next
        ' The panel is created before it is repositioned, because the positioning works on the
        ' newly built buttons.
        CreateSessionButtonPanel()
        RePositionSessionButtonPanel()


        ' Results, totals, positions and status tables are wiped only on the first load, so a
        ' reload keeps results already entered.
        If FirstTimeLoad = True Then
            Comp.ClearDict("OssRRE")
            Comp.ClearDict("OssTRRE")
            Comp.ClearDict("OssRRS")
            Comp.ClearDict("OssPP")
            Comp.ClearDict("OssUsePP")
            Comp.ClearDict("OssTotal")
            Comp.ClearDict("OssCF")
            Comp.ClearDict("OssGT")
            Comp.ClearDict("OssPos")
            Comp.ClearDict("TBeFGroup")
            Comp.ClearDict("TBeFPos")
            Comp.ClearDict("OssHS")
            ' After the status tables are cleared, only session 1 heat 1 is marked Active and only
            ' its race 1 is Open, giving the event one starting point.
            Comp.OssHS(1, 1) = HeatStatus.Active
            Comp.ClearDict("OssRS")
            Comp.OssRS(1, 1, 1) = RaceStatus.Open

            ' With exactly one semi-final, each of its heats that has no races copies heat 1's
            ' count and race names.
            If Comp.NumSemiFinals = 1 Then

                For HeatCount = 1 To Comp.OssNumHeats(Comp.FirstSemiFinal)
                    If Comp.OsxNumRaces(Comp.FirstSemiFinal, HeatCount) = 0 Then
                        Comp.OsxNumRaces(Comp.FirstSemiFinal, HeatCount) = Comp.OsxNumRaces(Comp.FirstSemiFinal, 1)
                        For RaceCount = 1 To Comp.OsxNumRaces(Comp.FirstSemiFinal, HeatCount)
                            Comp.OsxRaces(Comp.FirstSemiFinal, HeatCount, RaceCount) = Comp.OsxRaces(Comp.FirstSemiFinal, 1, RaceCount)
                        Next RaceCount
                    End If
                Next HeatCount
            End If

            For LineCount = Comp.FirstFinal To Comp.LastFinal

                For HeatCount = 1 To Comp.OssNumHeats(LineCount)
                    If Comp.OsxNumRaces(LineCount, HeatCount) = 0 Then
                        'RR6
                        If Comp.OssNumHeats(LineCount) > 3 Then
                            Comp.OsxNumRaces(LineCount, HeatCount) = Comp.OsxNumRaces(LineCount, 2)
                            For RaceCount = 1 To Comp.OsxNumRaces(LineCount, HeatCount)
                                Comp.OsxRaces(LineCount, HeatCount, RaceCount) = Comp.OsxRaces(LineCount, 2, RaceCount)
                            Next RaceCount
                        Else
                            Comp.OsxNumRaces(LineCount, HeatCount) = Comp.OsxNumRaces(LineCount, 1)
                            For RaceCount = 1 To Comp.OsxNumRaces(LineCount, HeatCount)
                                Comp.OsxRaces(LineCount, HeatCount, RaceCount) = Comp.OsxRaces(LineCount, 1, RaceCount)
                            Next RaceCount
                        End If
                    End If
                Next HeatCount
            Next LineCount

            Comp.ClearDict("OSSTPICustomID")

            Select Case Comp.Type

                Case "Ind"

                Case "Pair"

                Case "Team"

            End Select

            Comp.ClearDict("TBeF")
        End If

        ' The OSS panel is built after the tables are filled, so it shows the copied race lists.
        CreateOSSPanel()

        If FirstTimeLoad = True Then ConfigureOssSwitches(False, False)

        If tpAutoTest = True Then btn_PrintAllResultsExcel.Enabled = True

        ' The competition file is saved last, so it holds the rebuilt tables and colours.
        WriteCompFile(sp_CompFileName)


    End Sub

    '*WSConfigRTOSS   This is a complete overwriting of all OSS arrays
    '* It should be only called if the OSS arrays are corrupted in some
    '* way or if the add new heat functionality has been used
    Private Sub ConfigureOssArrays()


        MsgBox("DO NOT USE!!!") : End


        ' Clears the same result, position and status tables as the first-load branch of
        ' FinalLines, but with no first-load check, so existing results are discarded.
        Comp.ClearDict("OssRRE")
        Comp.ClearDict("OssRRS")
        Comp.ClearDict("OssTRRE")
        Comp.ClearDict("OssUsePP")
        Comp.ClearDict("OssPP")
        Comp.ClearDict("OssTotal")
        Comp.ClearDict("OssCF")
        Comp.ClearDict("OssGT")
        Comp.ClearDict("OssPos")
        Comp.ClearDict("TBeFGroup")
        Comp.ClearDict("TBeFPos")
        Comp.ClearDict("OssHS")

        ' Re-seeds the starting point the same way as FinalLines: session 1 heat 1 Active and its
        ' race 1 Open.
        Comp.OssHS(1, 1) = HeatStatus.Active
        Comp.ClearDict("OssRS")

        Comp.OssRS(1, 1, 1) = RaceStatus.Open

        If Comp.NumSemiFinals = 1 Then

            For HeatCount = 1 To Comp.OssNumHeats(Comp.FirstSemiFinal)
                If Comp.OsxNumRaces(Comp.FirstSemiFinal, HeatCount) = 0 Then
                    Comp.OsxNumRaces(Comp.FirstSemiFinal, HeatCount) = Comp.OsxNumRaces(Comp.FirstSemiFinal, 1)
                    For RaceCount = 1 To Comp.OsxNumRaces(Comp.FirstSemiFinal, HeatCount)
                        Comp.OsxRaces(Comp.FirstSemiFinal, HeatCount, RaceCount) = Comp.OsxRaces(Comp.FirstSemiFinal, 1, RaceCount)
                    Next RaceCount
                End If
            Next HeatCount
        End If


        ' Uses the same fill rule as FinalLines: finals with more than three heats copy from heat
        ' 2, and others copy from heat 1.
        For LineCount = Comp.FirstFinal To Comp.LastFinal

            For HeatCount = 1 To Comp.OssNumHeats(LineCount)
                If Comp.OsxNumRaces(LineCount, HeatCount) = 0 Then
                    If Comp.OssNumHeats(LineCount) > 3 Then
                        Comp.OsxNumRaces(LineCount, HeatCount) = Comp.OsxNumRaces(LineCount, 2)
                        For RaceCount = 1 To Comp.OsxNumRaces(LineCount, HeatCount)
                            Comp.OsxRaces(LineCount, HeatCount, RaceCount) = Comp.OsxRaces(LineCount, 2, RaceCount)
                        Next RaceCount
                    Else
                        Comp.OsxNumRaces(LineCount, HeatCount) = Comp.OsxNumRaces(LineCount, 1)
                        For RaceCount = 1 To Comp.OsxNumRaces(LineCount, HeatCount)
                            Comp.OsxRaces(LineCount, HeatCount, RaceCount) = Comp.OsxRaces(LineCount, 1, RaceCount)
                        Next RaceCount
                    End If
                End If
            Next HeatCount
        Next LineCount


        Comp.ClearDict("OSSTPICustomID")
        Select Case Comp.Type
            Case "Ind"
            Case "Pair"
            Case "Team"
        End Select

        Comp.ClearDict("TBeF")

        Comp.ClearDict("OSSTPIHatColName")
        Comp.ClearDict("OSSTPIHatColShortCode")
        Comp.ClearDict("OSSTPIHatColor")

        For L = 1 To MaxUsedLines
            Comp.OSSTPIHatColName(L) = spPreDefHatColSeqName(L)
            Comp.OSSTPIHatColShortCode(L) = spPreDefHatColSeqShortCode(L)
            Comp.OSSTPIHatColor(L) = spPreDefHatColSeqColour(L)
        Next L

    End Sub

    '*WSConfigRTOSS   This is to add new arrays when new heats are added
    Private Sub ConfigureOssArrays2()

        ' Status is seeded only on first load, and no tables are cleared here, so results already
        ' entered survive when heats are added.
        If FirstTimeLoad = True Then Comp.OssHS(1, 1) = HeatStatus.Active
        If FirstTimeLoad = True Then
            Comp.OssRS(1, 1, 1) = RaceStatus.Open
        End If

        ' The flag records whether any empty heat was filled, so the operator gets one prompt per
        ' session type rather than one per heat.
        Dim UnexpectedNewHeats As Boolean = False
        If Comp.NumSemiFinals = 1 Then
            For HeatCount = 1 To Comp.OssNumHeats(Comp.FirstSemiFinal)
                If Comp.OsxNumRaces(Comp.FirstSemiFinal, HeatCount) = 0 Then
                    UnexpectedNewHeats = True
                    Comp.OsxNumRaces(Comp.FirstSemiFinal, HeatCount) = Comp.OsxNumRaces(Comp.FirstSemiFinal, 1)
                    For RaceCount = 1 To Comp.OsxNumRaces(Comp.FirstSemiFinal, HeatCount)
                        Comp.OsxRaces(Comp.FirstSemiFinal, HeatCount, RaceCount) = Comp.OsxRaces(Comp.FirstSemiFinal, 1, RaceCount)
                    Next RaceCount
                End If
            Next HeatCount
            If UnexpectedNewHeats Then MessageBox.Show("New Semis added. Check the racenames.", "New Semi-Finals Added", MessageBoxButtons.OK)
        End If

        ' The flag is reset so the finals prompt depends only on the finals loop.
        UnexpectedNewHeats = False
        For LineCount = Comp.FirstFinal To Comp.LastFinal
            For HeatCount = 1 To Comp.OssNumHeats(LineCount)
                If Comp.OsxNumRaces(LineCount, HeatCount) = 0 Then
                    UnexpectedNewHeats = True
                    ' Unlike the other routines, an empty final heat copies the heat just before
                    ' it. The loop runs upward, so a run of new heats chains from the last filled
                    ' one. For example, if heats 1 and 2 have 4 races and heats 3 and 4 are new,
                    ' heat 3 copies heat 2 and heat 4 copies the filled heat 3, so all four heats
                    ' end with the same 4 races.
                    Comp.OsxNumRaces(LineCount, HeatCount) = Comp.OsxNumRaces(LineCount, HeatCount - 1)
                    For RaceCount = 1 To Comp.OsxNumRaces(LineCount, HeatCount)
                        Comp.OsxRaces(LineCount, HeatCount, RaceCount) = Comp.OsxRaces(LineCount, HeatCount - 1, RaceCount)
                    Next RaceCount
                End If
            Next HeatCount
        Next LineCount
        If UnexpectedNewHeats Then MessageBox.Show("New finals added. Check the racenames.", "New Finals Added", MessageBoxButtons.OK)

        Select Case Comp.Type
            Case "Ind"
            Case "Pair"
            Case "Team"
        End Select

        Comp.ClearDict("TBeF")
        Comp.ClearDict("OSSTPIHatColName")
        Comp.ClearDict("OSSTPIHatColShortCode")
        Comp.ClearDict("OSSTPIHatColor")

        For L = 1 To MaxUsedLines
            Comp.OSSTPIHatColName(L) = spPreDefHatColSeqName(L)
            Comp.OSSTPIHatColShortCode(L) = spPreDefHatColSeqShortCode(L)
            Comp.OSSTPIHatColor(L) = spPreDefHatColSeqColour(L)
        Next L

        ' Blanks every heat slot above each session's current heat count, up to MaxUsedHeats. For
        ' example, with OssNumHeats 3 and MaxUsedHeats 5, heats 4 and 5 get zero races and empty
        ' race names, so removed heats leave no stale races.
        For LineCount = 1 To Comp.LastFinal
            For HeatCount = Comp.OssNumHeats(LineCount) + 1 To MaxUsedHeats
                Comp.OsxNumRaces(LineCount, HeatCount) = 0
                For RaceCount = 1 To MaxUsedRaces
                    Comp.OsxRaces(LineCount, HeatCount, RaceCount) = ""
                Next RaceCount
            Next HeatCount
        Next LineCount

    End Sub

    '*WSChampFinals   This resets finals to semi-finals for CP tournaments if one wants to go back
    Private Sub ResetFinals()

        MsgBox("DO NOT USE!!!") : End

        ' Uses the same semi-final and final fill rule as ConfigureOssArrays, but keeps results
        ' and status tables.
        If Comp.NumSemiFinals = 1 Then
            For HeatCount = 1 To Comp.OssNumHeats(Comp.FirstSemiFinal)
                If Comp.OsxNumRaces(Comp.FirstSemiFinal, HeatCount) = 0 Then
                    Comp.OsxNumRaces(Comp.FirstSemiFinal, HeatCount) = Comp.OsxNumRaces(Comp.FirstSemiFinal, 1)
                    For RaceCount = 1 To Comp.OsxNumRaces(Comp.FirstSemiFinal, HeatCount)
                        Comp.OsxRaces(Comp.FirstSemiFinal, HeatCount, RaceCount) = Comp.OsxRaces(Comp.FirstSemiFinal, 1, RaceCount)
                    Next RaceCount
                End If
            Next HeatCount
        End If


        For LineCount = Comp.FirstFinal To Comp.LastFinal
            For HeatCount = 1 To Comp.OssNumHeats(LineCount)
                If Comp.OsxNumRaces(LineCount, HeatCount) = 0 Then
                    If Comp.OssNumHeats(LineCount) > 3 Then
                        Comp.OsxNumRaces(LineCount, HeatCount) = Comp.OsxNumRaces(LineCount, 2)
                        For RaceCount = 1 To Comp.OsxNumRaces(LineCount, HeatCount)
                            Comp.OsxRaces(LineCount, HeatCount, RaceCount) = Comp.OsxRaces(LineCount, 2, RaceCount)
                        Next RaceCount
                    Else
                        Comp.OsxNumRaces(LineCount, HeatCount) = Comp.OsxNumRaces(LineCount, 1)
                        For RaceCount = 1 To Comp.OsxNumRaces(LineCount, HeatCount)
                            Comp.OsxRaces(LineCount, HeatCount, RaceCount) = Comp.OsxRaces(LineCount, 1, RaceCount)
                        Next RaceCount
                    End If
                End If
            Next HeatCount
        Next LineCount

        Select Case Comp.Type
            Case "Ind"
            Case "Pair"
            Case "Team"
        End Select

        Comp.ClearDict("TBeF")

        Comp.ClearDict("OSSTPIHatColName")
        Comp.ClearDict("OSSTPIHatColShortCode")
        Comp.ClearDict("OSSTPIHatColor")

        For L = 1 To MaxUsedLines
            Comp.OSSTPIHatColName(L) = spPreDefHatColSeqName(L)
            Comp.OSSTPIHatColShortCode(L) = spPreDefHatColSeqShortCode(L)
            Comp.OSSTPIHatColor(L) = spPreDefHatColSeqColour(L)
        Next L

        ' After saving, the session buttons are rebuilt and the displayed heat is reloaded so the
        ' form shows the new tables.
        WriteCompFile(sp_CompFileName)
        CreateSessionButtonPanel()
        RePositionSessionButtonPanel()
        LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
    End Sub

    '*WSRepTaCTPIUL_Sep12   Separated Upper and Lower Finals Dec12 *vbs
    Private Sub PrepareLowerFinals()

        'from file WSRepTaCTPIUL

        Dim FINAL_ As Integer = Comp.NumSessions + 1 + 1

        Dim HC, LC As Integer
        Dim OFinalsJump_ As Boolean
        Dim ThisHeatNum_, NumBFinalTPI_, LineCount_, FinalHeatCount_, SemiFinalToBeUsed_, LinesPerBFinal_, RemainingBFinalTPI_ As Integer

        ' LineCount_ is the line count of the first final's heat 1. NumBFinalTPI_ is the number of
        ' TPI in the last session beyond those taken by the first semi-final; only that remainder
        ' is spread over the lower-final heats.
        LineCount_ = Comp.OssNumLines(Comp.FirstFinal, 1)
        SemiFinalToBeUsed_ = Comp.OssNumTPI(Comp.FirstSemiFinal)
        NumBFinalTPI_ = Comp.OssNumTPI(Comp.LastSession) - SemiFinalToBeUsed_
        FinalHeatCount_ = Comp.OssNumTPI(Comp.LastSession)

        Comp.NumUpperFinals = 1
        ' Final heat 2 takes the line count of semi-final heat 2.
        Comp.OssNumLines(Comp.FirstFinal, 2) = Comp.OssNumLines(Comp.FirstSemiFinal, 2)
        LinesPerBFinal_ = Comp.OssNumLines(Comp.NumSessions, 1)
        OFinalsJump_ = False
        HC = 0
        RemainingBFinalTPI_ = NumBFinalTPI_
        ' FINAL_ is the session after NumSessions + 1. With NumUpperFinals set to 1, the first two
        ' heats of that session are not counted as lower finals.
        LC = Comp.NumUpperFinals + 1 + 1
        ' The loop runs only when TPI remain beyond the semi-final. Otherwise no lower-final heats
        ' are added and NumLowerFinals keeps its previous value.
        If RemainingBFinalTPI_ > 0 Then OFinalsJump_ = True
        'setup first B-Final

        'This should be rewritten for > 4 semi finals but now it is for one semi final and two finals and 3 heats
        Comp.B_FinalNum = Comp.OssNumHeats(FINAL_) + 1
        ' Adds the B-final heat, whose line count is the semi-final's TPI minus the lines of the
        ' first final heat. For example, 12 semi-final TPI with 6 lines in final heat 1 gives a
        ' B-final of 6 lines.
        Comp.OssNumHeats(FINAL_) = Comp.OssNumHeats(FINAL_) + 1
        Comp.OssNumLines(FINAL_, Comp.B_FinalNum) = SemiFinalToBeUsed_ - LineCount_

        While OFinalsJump_ = True
            Comp.OssNumHeats(FINAL_) = Comp.OssNumHeats(FINAL_) + 1
            ThisHeatNum_ = Comp.OssNumHeats(FINAL_)

            ' Each new heat takes a full LinesPerBFinal_ lines, and the last heat takes whatever
            ' is left. For example, with 10 remaining TPI and 4 lines per heat, the heats get 4, 4
            ' and 2 lines. An exact fill such as 8 gives 4 and 4 and ends the loop.
            If RemainingBFinalTPI_ < LinesPerBFinal_ Then
                Comp.OssNumLines(FINAL_, ThisHeatNum_) = RemainingBFinalTPI_
                RemainingBFinalTPI_ = 0
            Else
                Comp.OssNumLines(FINAL_, ThisHeatNum_) = LinesPerBFinal_
                RemainingBFinalTPI_ = RemainingBFinalTPI_ - LinesPerBFinal_
            End If
            ' Counts the lower finals as the heats after the first NumUpperFinals + 1 heats, so
            ' with three added heats at numbers 3 to 5, NumLowerFinals is 3.
            Comp.NumLowerFinals = ThisHeatNum_ - (Comp.NumUpperFinals + 1)

            If RemainingBFinalTPI_ = 0 Then
                OFinalsJump_ = False
            End If
        End While
        ' Saves the competition file once, after all lower-final heats are sized.
        WriteCompFile(sp_CompFileName)
    End Sub




End Class
