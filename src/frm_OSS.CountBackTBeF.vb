' Resolves tie-break groups in the last round's heat by count back, and sorts a heat into
' finishing order; the form's text-box focus handlers and print buttons sit alongside.
' ExecuteCountBackTBeF starts from the lanes that share a TBeF group number. For each lane it
' counts how often that lane placed first, second and so on across the counted rounds, and hands
' those counts to ResolveTBWithCB0. It then writes the resulting order into Comp.TBeFPos. SortHeat
' later reads those TBeFPos values to reorder tied lanes inside a sorted heat, so the count back
' must run before sorting for its order to apply. Both routines change the shared Comp data and
' save it through WriteCompFile.
Imports System.IO

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

#Region "New Count Back Modules"


    ''' <summary>
    ''' cH is a heat of the last round (NumRounds). Its draws are matched by draw string against the
    ''' heats of the counted rounds to gather their race results.
    ''' </summary>
    Private Sub ExecuteCountBackTBeF(ByVal cH As Integer)
        'Resolves TBeF groups
        'Must be run after Preliminary and Seeding rounds have been imported, sorted, and fully executed
        Dim FinalRound, DrawRound, NumRounds, Heat, Lane, L, Race As Integer
        ' TieBreak serves only as a found flag while searching for a draw's heat and lane.
        Dim TieBreak, Abort As Boolean
        Dim FirstFinal As Integer

        'Exit if Switch is off
        If Not (tpTB0) Then
            Exit Sub
        End If

        If Comp.TotalsOnly Then
            MsgBox("Count Back can't run with Totals Only.", MsgBoxStyle.Critical, "CB an TO error")
            Exit Sub
        End If

        'Create arrays to hold Draw and Result information
        NumRounds = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
        ' RT holds the searched lane's result in the current race.
        Dim RT As Single
        Dim DrawGroupDraw(,), ResultGroupDraw(,) As String
        'ResultGroupDraw is array used to hold Drawline information. Draws are arranged according to Result Group.
        Dim ResultGroupDrawPos() As Integer 'Used together with ResultGroupDraw

        'Find max number of Result Groups used
        Dim MaxResultGroupsUsed, MaxDraws, j As Integer
        MaxResultGroupsUsed = 0
        ' Only lanes whose TBeFGroup converts to a positive integer take part. Blank or zero
        ' entries fall outside groups 1..MaxResultGroupsUsed, and when no group is positive every
        ' later group loop runs zero times.
        For Lane = 1 To Comp.OssNumLines(NumRounds, cH)
            If MaxResultGroupsUsed < GPC_StrToInt(Comp.TBeFGroup(cH, Lane)) Then
                MaxResultGroupsUsed = Comp.TBeFGroup(cH, Lane)
            End If
        Next Lane

        'Find NumUsedTBeFGroups
        ReDim ResultGroupDrawPos(MaxResultGroupsUsed)
        ' Counts the lanes in each group. Example: TBeFGroup values "1", "", "1", "2" give
        ' MaxResultGroupsUsed 2, ResultGroupDrawPos(1) = 2 and ResultGroupDrawPos(2) = 1, so
        ' MaxDraws is 2.
        For Lane = 1 To Comp.OssNumLines(NumRounds, cH)
            For j = 1 To MaxResultGroupsUsed
                If GPC_StrToInt(Comp.TBeFGroup(cH, Lane)) = j Then
                    ResultGroupDrawPos(j) = ResultGroupDrawPos(j) + 1
                End If
            Next j
        Next Lane
        MaxDraws = 0
        For j = 1 To MaxResultGroupsUsed
            If MaxDraws < ResultGroupDrawPos(j) Then
                MaxDraws = ResultGroupDrawPos(j)
            End If
        Next j
        ReDim ResultGroupDraw(MaxResultGroupsUsed, MaxDraws)
        ' Fills each group's row in lane order, so in the example above ResultGroupDraw(1,1) and
        ' (1,2) hold the draws of lanes 1 and 3.
        For j = 1 To MaxResultGroupsUsed
            L = 0
            For Lane = 1 To Comp.OssNumLines(NumRounds, cH)
                If GPC_StrToInt(Comp.TBeFGroup(cH, Lane)) = j Then
                    L = L + 1
                    ResultGroupDraw(j, L) = Comp.OssDraw(NumRounds, cH, Lane)
                End If
            Next Lane
        Next j

        'Create array to hold Count Back Tie Break info
        ReDim DrawGroupDraw(MaxResultGroupsUsed, MaxDraws)

        'Find Final Round to process
        FinalRound = 0
        'DrawRound is first draw round where TBeF is active
        DrawRound = 9999

        ' FinalRound and FirstFinal bound the rounds whose results are counted. With 3 sessions, 1
        ' semifinal and 2 finals this is rounds 5 to 6. With no finals it is rounds 1 to
        ' NumSessions. CFtoFinals overrides both, counting every round from 1 to the last.
        If Comp.NumFinals = 1 Then
            FinalRound = Comp.NumSessions + Comp.NumSemiFinals + 1
            FirstFinal = Comp.NumSessions + Comp.NumSemiFinals + 1
        End If
        If Comp.NumFinals = 2 Then
            FinalRound = Comp.NumSessions + Comp.NumSemiFinals + 1
            FirstFinal = Comp.NumSessions + Comp.NumSemiFinals + 2
        End If
        If Comp.NumFinals = 0 Then
            FinalRound = 1
            FirstFinal = Comp.NumSessions
        End If

        If Comp.CFtoFinals Then
            FinalRound = 1
            FirstFinal = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
        End If

        ' FinalRound stays 0 only when NumFinals is outside 0 to 2 and CFtoFinals is off.
        If FinalRound = 0 Then
            MsgBox("Internal Error")
        End If

        ' DrawRound is the lane count of heat cH. It later serves as the number of place columns
        ' (places 1..DrawRound) passed to the count back.
        DrawRound = Comp.OssNumLines(NumRounds, cH)
        'Retrieve result information
        Dim ResultGroupRT As New System.Collections.ArrayList

        Dim FoundAllEndResults As Boolean = True
        Dim ResultGroupRTPos(,,) As Integer
        ' ResultGroupRTPos(group, member, place) counts how often a group member finished in each
        ' place; the place dimension is sized by MaxUsedLines.
        ReDim ResultGroupRTPos(MaxResultGroupsUsed, DrawGroupDraw.GetUpperBound(1), MaxUsedLines)

        For TBeFGroup = 1 To MaxResultGroupsUsed
            For ResultGroupDrawLine = 1 To ResultGroupDrawPos(TBeFGroup)
                For LastRound = FinalRound To FirstFinal

                    '***** Find Result and sort ascending *****
                    TieBreak = False
                    ' Locates the heat and lane where this draw raced in LastRound; the two Exit
                    ' For statements stop at the first match.
                    For NumHeatsInRound = 1 To Comp.OssNumHeats(LastRound)
                        For NumLinesInHeat = 1 To Comp.OssNumLines(LastRound, NumHeatsInRound)
                            If ResultGroupDraw(TBeFGroup, ResultGroupDrawLine) = Comp.OssDraw(LastRound, NumHeatsInRound, NumLinesInHeat) Then
                                Heat = NumHeatsInRound
                                Lane = NumLinesInHeat
                                TieBreak = True
                            End If
                            If TieBreak Then
                                Exit For
                            End If
                        Next NumLinesInHeat
                        If TieBreak Then
                            Exit For
                        End If
                    Next NumHeatsInRound


                    'Retrieve Result(Race. Lane) and sort in descending order
                    For Race = 1 To Comp.OsxNumRaces(LastRound, Heat)
                        ' For each race of that heat, the lane's result is ranked against every
                        ' lane's result in the same race.
                        RT = Comp.OssRRE(LastRound, Heat, Race, Lane)
                        ResultGroupRT.Clear()
                        ' Provided results are below 999, the 999 entry sits at index 0 after the
                        ' descending sort, so lane results fill indexes 1..n and each index equals
                        ' a place number, with higher results ranked first. Example: results 3, 5,
                        ' 5 become 999, 5, 5, 3, so both lanes with 5 count a 1st place and the
                        ' lane with 3 counts a 3rd.
                        ResultGroupRT.Add(999.0F)
                        For NumLinesInHeat = 1 To Comp.OssNumLines(LastRound, Heat)
                            ResultGroupRT.Add(CSng(Comp.OssRRE(LastRound, Heat, Race, NumLinesInHeat)))
                        Next NumLinesInHeat
                        ResultGroupRT.Sort()
                        'Reverse to get descending sort order
                        ResultGroupRT.Reverse()
                        'Find output order for the Lane in Race "Race"
                        For NumLinesInHeat = 1 To Comp.OssNumLines(LastRound, Heat)
                            ' The first matching index is taken, so tied lanes share the better
                            ' place.
                            If RT = CSng(ResultGroupRT(NumLinesInHeat)) Then
                                'Increase number of positions
                                ResultGroupRTPos(TBeFGroup, ResultGroupDrawLine, NumLinesInHeat) = ResultGroupRTPos(TBeFGroup, ResultGroupDrawLine, NumLinesInHeat) + 1
                                'This result gets this position
                                Exit For
                            End If
                        Next NumLinesInHeat
                    Next Race
                Next LastRound
            Next ResultGroupDrawLine
        Next TBeFGroup

        'PrintCountBackInfo
        If tpAutoTest AndAlso tp_PrintCountBackInfo Then
            ' Diagnostic dump, written only in auto-test mode when tp_PrintCountBackInfo is set.
            Dim AuxilaryFile As StreamWriter
            Dim AuxilaryFileInfo As FileInfo
            Dim OSSupdate As String
            Dim FileNumber As Integer
            'Check Temp file
            Try
                Using MyFileIsOpen As New StreamReader("D:\AutoTestTemp\OSSupdate.txt")
                    OSSupdate = MyFileIsOpen.ReadLine
                End Using
            Catch ex As Exception
            End Try

            ' A failure to create the folder is only reported; the file creation below still runs.
            Try
                Directory.CreateDirectory(spFullPrintFolderName)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            'Find unused filename for AuxilaryFile
            Dim FileNameOK As Boolean = False
            ' Tries CountBackInfoTBeF_v1.txt, v2 and so on until a name is free, so earlier dumps
            ' are kept; if v1 and v2 exist, v3 is created.
            FileNumber = 0
            Do Until FileNameOK
                FileNumber = FileNumber + 1
                AuxilaryFileInfo = New FileInfo(spFullPrintFolderName & "CountBackInfoTBeF_v" & FileNumber & ".txt")
                If Not AuxilaryFileInfo.Exists Then
                    FileNameOK = True
                End If
            Loop
            AuxilaryFile = File.CreateText(spFullPrintFolderName & "CountBackInfoTBeF_v" & FileNumber & ".txt")

            Dim UbFNoC As Integer
            ' Prints every place column up to the array's upper bound, including places no lane
            ' can reach in this heat.
            UbFNoC = ResultGroupRTPos.GetUpperBound(2)
            For L = 1 To MaxResultGroupsUsed
                AuxilaryFile.WriteLine("")
                AuxilaryFile.WriteLine("Session = " & CurrentlyDisplayedSession & ", Heat = " & CurrentlyDisplayedHeat)
                AuxilaryFile.WriteLine("")
                AuxilaryFile.WriteLine("**********************************************************")
                AuxilaryFile.WriteLine("TBeF group " & L & ":")
                'Print ResultGroupRTPos
                For J = 1 To ResultGroupDrawPos(L)
                    AuxilaryFile.WriteLine("")
                    AuxilaryFile.WriteLine("  " & ResultGroupDraw(L, J) & ":")
                    For K = 1 To UbFNoC
                        AuxilaryFile.WriteLine("    Number of " & K & ". positions = " & ResultGroupRTPos(L, J, K))
                    Next K
                Next J
            Next L
            'Close write file
            AuxilaryFile.WriteLine(vbCrLf & "Number of Lines that will be used = " & DrawRound)
            AuxilaryFile.Close()
        End If

        ' For each group, D holds the member draws and Rank(K, J) holds the number of K-th places
        ' of member J. These are passed to ResolveTBWithCB0 with the member range 1 to the group's
        ' count.
        For TBeFGroup = 1 To MaxResultGroupsUsed
            Dim D(ResultGroupDrawPos(TBeFGroup)) As String
            For J = 1 To ResultGroupDrawPos(TBeFGroup)
                D(J) = ResultGroupDraw(TBeFGroup, J)
            Next J
            Dim Z(ResultGroupDrawPos(TBeFGroup)) As Boolean
            Dim Rank(DrawRound, ResultGroupDrawPos(TBeFGroup)) As Integer
            For K = 1 To DrawRound
                For J = 1 To ResultGroupDrawPos(TBeFGroup)
                    Rank(K, J) = ResultGroupRTPos(TBeFGroup, J, K)
                Next J
            Next K
            ResolveTBWithCB0(1, ResultGroupDrawPos(TBeFGroup), D, Z, Rank)
            'Fill in Consistency Info
            For Lane = 1 To Comp.OssNumLines(NumRounds, cH)
                For J = 1 To ResultGroupDrawPos(TBeFGroup)
                    If Comp.OssDraw(NumRounds, cH, Lane) = D(J) Then
                        If Z(J) Then
                            Comp.TBeFPos(cH, Lane) = J
                        Else
                            Comp.TBeFPos(cH, Lane) = ""
                        End If
                    End If
                Next J
            Next Lane
            ' Any member whose Z entry is unset marks the whole resolution as incomplete.
            For J = 1 To ResultGroupDrawPos(TBeFGroup)
                If Not (Z(J)) Then
                    FoundAllEndResults = False
                End If
            Next J
        Next TBeFGroup

        ' An unresolved group leaves the heat Active, so the remaining ties can be settled
        ' manually as the message below says.
        If Not FoundAllEndResults Then
            Comp.OssHS(NumRounds, cH) = HeatStatus.Active
        End If
        CheckTBeFColumns(NumRounds, cH)

        If Not Abort Then
            If MaxResultGroupsUsed > 0 Then
                ' These messages appear only in auto-test mode. The first is shown whenever groups
                ' exist; the failure message follows it when a group stayed unresolved.
                If tpAutoTest Then
                    Dim Caption As String
                    Caption = "Automatic Count Back Resolving for TBeF (S" & NumRounds & " H" & cH & ")"
                    Dim TryMsgA, TryMsgB, TryMsgC As String
                    TryMsgA = "This final has one or more Tie-Breaks." & vbCrLf & vbCrLf
                    TryMsgB = "These Tie-Breaks have been resolved using Count Back."
                    MsgBox(TryMsgA & TryMsgB, MsgBoxStyle.OkOnly, Caption)
                    If Not FoundAllEndResults Then
                        Caption = "Automatic Count Back Failed for TBeF (S" & NumRounds & " H" & cH & ")"
                        TryMsgA = "This final has one or more Tie-Breaks." & vbCrLf & vbCrLf
                        TryMsgB = "Count Back was not able to resolve all Tie-Breaks." & vbCrLf & vbCrLf
                        TryMsgC = "The remaining Tie-Breaks must be resolved manually."
                        MsgBox(TryMsgA & TryMsgB & TryMsgC, MsgBoxStyle.OkOnly, Caption)
                    End If
                End If
            End If
        End If
        ' Saves the TBeFPos values and heat status set above.
        WriteCompFile(sp_CompFileName)
    End Sub


#End Region

    ''' <summary>
    ''' Sorting cannot be undone, so the user must type SORT in any letter case. Cancel makes
    ''' InputBox return an empty string, which fails the comparison.
    ''' </summary>
    Private Sub xbtn_SortHeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SortHeat.Click
        Dim S, H As Integer
        S = CurrentlyDisplayedSession
        H = CurrentlyDisplayedHeat

        Dim Caption As String
        Dim Proceed As Boolean
        Proceed = False
        Caption = "Sorting this Heat"

        Dim WarningText, WarningText1, WarningText2, WarningText3 As String
        WarningText = "                 **** WARNING! ****" & vbCrLf & vbCrLf
        WarningText1 = "Before sorting this heat please note the following:" & vbCrLf & vbCrLf
        WarningText2 = "The sorting of a heat can not be undone. Once a heat has been sorted it will have to stay sorted." & vbCrLf & vbCrLf
        WarningText3 = "Write 'SORT' in the input box below and press OK to Sort this Heat. Otherwise press Cancel."

        If InputBox(WarningText & WarningText1 & WarningText2 & WarningText3, Caption).ToLower = "sort" Then
            Proceed = True
        End If
        If Proceed Then
            SortHeat(S, H)
            LoadHeat(S, H)
        End If
    End Sub

    ''' <summary>
    ''' Bubble sorts the lanes by numeric OssPos, moving only the draws, then renumbers positions
    ''' 1..n when tpTB0 is on. Example: positions 2, 1, 3 for draws A, B, C reorder the draws to B,
    ''' A, C.
    ''' </summary>
    Private Sub SortHeat(ByVal S As Integer, ByVal H As Integer)
        Dim Lane As Integer
        Dim Sorted As Boolean
        Dim DX, RC As String
        Dim RC2, DX2 As String
        Dim index As Integer

        Dim D(Comp.OssNumLines(S, H)) As String
        Dim R(Comp.OssNumLines(S, H)) As Integer
        'Get race in memory
        For Lane = 1 To Comp.OssNumLines(S, H)
            D(Lane) = Comp.OssDraw(S, H, Lane)
            R(Lane) = GPC_StrToInt(Comp.OssPos(S, H, Lane))
        Next Lane

        'sort race
        Sorted = False
        Do Until Sorted
            Sorted = True
            For Lane = 1 To Comp.OssNumLines(S, H) - 1
                If R(Lane) > R(Lane + 1) Then
                    Sorted = False
                    DX = D(Lane)
                    RC = D(Lane + 1)
                    D(Lane) = RC
                    D(Lane + 1) = DX
                    DX2 = R(Lane)
                    RC2 = R(Lane + 1)
                    R(Lane) = RC2
                    R(Lane + 1) = DX2
                End If
            Next Lane
        Loop
        ' Status becomes ClosedSorted before the TBeF reordering and before the file is written.
        Comp.OssHS(S, H) = HeatStatus.ClosedSorted

        'write race back to memory
        For Lane = 1 To Comp.OssNumLines(S, H)
            Comp.OssDraw(S, H, Lane) = D(Lane)
        Next Lane

        'Populate GroupSeedPos() and enter into file
        If Not Comp.isEF(S) Then
            ExecuteCountBackSessionSeedingHeat("Heat", S, H, True, False)
        End If
        'Use TBeF data to try sort the heat correctly
        If (Comp.isEF(S) AndAlso (Comp.TBeF(H) = True) AndAlso (tpTB0 = True)) Then
            Dim TBeFGroup, StartLane, EndLane As Integer
            For index = 1 To Comp.OssNumLines(S, H)
                If GPC_StrToInt(Comp.TBeFGroup(H, index)) > 0 Then
                    TBeFGroup = GPC_StrToInt(Comp.TBeFGroup(H, index))
                    StartLane = index
                    ' AndAlso checks the lane bound before reading TBeFGroup, so a block that
                    ' reaches the last lane stops without reading past it.
                    Do While ((index <= Comp.OssNumLines(S, H)) AndAlso (TBeFGroup = GPC_StrToInt(Comp.TBeFGroup(H, index))))
                        index = index + 1
                    Loop
                    ' Steps back to the block's last lane; the For loop's Next then resumes at the
                    ' lane after the block.
                    index = index - 1
                    EndLane = index
                    Dim loopA As Integer
                    Sorted = False
                    Do Until Sorted
                        Sorted = True
                        For loopA = StartLane To EndLane - 1
                            If GPC_StrToInt(Comp.TBeFPos(H, loopA)) > GPC_StrToInt(Comp.TBeFPos(H, loopA + 1)) Then
                                Sorted = False
                                DX = Comp.OssDraw(S, H, loopA)
                                RC = Comp.OssDraw(S, H, loopA + 1)
                                Comp.OssDraw(S, H, loopA) = RC
                                Comp.OssDraw(S, H, loopA + 1) = DX
                                DX = Comp.TBeFPos(H, loopA)
                                RC = Comp.TBeFPos(H, loopA + 1)
                                Comp.TBeFPos(H, loopA) = RC
                                Comp.TBeFPos(H, loopA + 1) = DX
                            End If
                        Next loopA
                    Loop
                End If
            Next index
            MsgBox("Using TBeF values to Resolve a Sorted Heat (S" & S & " H" & H & ")", _
                   MsgBoxStyle.Information, _
                   "Using TBeF values to Resolve a Sorted Heat (S" & S & " H" & H & ")")
        End If

        'Number order
        If tpTB0 Then
            ' OssPos is rewritten as the lane number, so ties in the original positions become
            ' distinct places that match the new order.
            For Lane = 1 To Comp.OssNumLines(S, H)
                Comp.OssPos(S, H, Lane) = Lane
            Next
        End If

        ' After sorting, the button is disabled. The live stream upload, info dump, panel input
        ' registration and file save then run in that order.
        btn_SortHeat.Enabled = False
        UploadLiveStream1()
        DumpOssInfo("Sort", S, H)
        RegistratePanelAutoInput(S, H)
        WriteCompFile(sp_CompFileName)
    End Sub
    Private Sub SortHeat3(ByVal S As Integer, ByVal H As Integer)
        MsgBox("Not used")
    End Sub
    Private Sub SortHeat2(ByVal S As Integer, ByVal H As Integer)
        MsgBox("Not used")
    End Sub
#Region " Handlers "

    ''' <summary>
    ''' Race result boxes are named "race.lane". Both parts are converted implicitly to integers,
    ''' which requires numeric names. They key the tbox_RRE_ExecuteCode flag, which is set while the
    ''' box has focus and cleared again on LostFocus.
    ''' </summary>
    Public Sub Handler_tbox_RRE_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs)
        'When a Race.Linenumber textbox looses being changed.

        Dim Lane, R As Integer
        Dim TheText() As String
        Dim TheName As String

        TheName = CType(Sender, TextBox).Name
        TheText = TheName.Split(".")

        R = TheText(0)
        Lane = TheText(1)
        tbox_RRE_ExecuteCode(R, Lane) = True
    End Sub
    ''' <summary>
    ''' Mirrors the GotFocus handler and clears the same flag.
    ''' </summary>
    Public Sub Handler_tbox_RRE_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim Lane, R As Integer
        Dim TheText() As String
        Dim TheName As String
        TheName = CType(Sender, TextBox).Name
        TheText = TheName.Split(".")

        R = TheText(0)
        Lane = TheText(1)

        tbox_RRE_ExecuteCode(R, Lane) = False
    End Sub
    ''' <summary>
    ''' PP box names carry the lane number as their first dot-separated part; the handler sets
    ''' tbox_PP_ExecuteCode for that lane while the box has focus.
    ''' </summary>
    Public Sub Handler_tbox_PP_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs)
        'When a PP textbox looses being changed, fetch information.
        Dim Lane, S, H As Integer
        Dim TheText() As String
        Dim TheName As String

        TheName = CType(Sender, TextBox).Name
        TheText = TheName.Split(".")

        Lane = TheText(0)
        S = CurrentlyDisplayedSession
        H = CurrentlyDisplayedHeat

        tbox_PP_ExecuteCode(Lane) = True
    End Sub
    Public Sub Handler_tbox_PP_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs)
        'When a PP textbox looses being changed, fetch information.
        Dim Lane As Integer
        Dim TheText() As String
        Dim TheName As String

        TheName = CType(Sender, TextBox).Name
        TheText = TheName.Split(".")

        Lane = TheText(0)

        tbox_PP_ExecuteCode(Lane) = False
    End Sub
    ''' <summary>
    ''' TRRE box names are the bare lane number, converted implicitly to Integer.
    ''' </summary>
    Public Sub Handler_tbox_TRRE_GotFocus(ByVal Sender As Object, ByVal e As System.EventArgs)
        'When a TRRE textbox looses being changed, fetch information.
        Dim Lane As Integer
        Dim TheName As String

        TheName = CType(Sender, TextBox).Name

        Lane = TheName

        tbox_TRRE_ExecuteCode(Lane) = True
    End Sub
    Public Sub Handler_tbox_TRRE_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs)
        'When a TRRE textbox looses being changed, fetch information.
        Dim Lane As Integer
        Dim TheName As String

        TheName = CType(Sender, TextBox).Name

        Lane = TheName

        tbox_TRRE_ExecuteCode(Lane) = False
    End Sub
#End Region

    ''' <summary>
    ''' Each button passes its session as text: the fixed values "1" to "4" for sessions, and Comp
    ''' values for the semifinal and finals.
    ''' </summary>
    Private Sub btn_PrintSession1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintSession1.Click
        PrintSessionResultsUserInput(False, "1")
    End Sub
    Private Sub btn_PrintSession2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintSession2.Click
        PrintSessionResultsUserInput(False, "2")
    End Sub
    Private Sub btn_PrintSession3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintSession3.Click
        PrintSessionResultsUserInput(False, "3")
    End Sub
    Private Sub btn_PrintSession4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintSession4.Click
        PrintSessionResultsUserInput(False, "4")
    End Sub
    Private Sub btn_PrintSemiFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintSemiFinal.Click
        PrintSessionResultsUserInput(False, Comp.FirstSemiFinal)
    End Sub
    Private Sub btn_PrintFinals1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintFinals1.Click
        PrintSessionResultsUserInput(False, Comp.FirstFinal)
    End Sub
    Private Sub btn_PrintFinalsAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintFinalsAll.Click
        PrintSessionResultsUserInput(False, Comp.LastFinal)
    End Sub
    ''' <summary>
    ''' PrintOptionsA and PrintOptionsB are handed to frm_PrtSesSum. Arrays are reference types, so
    ''' the dialog can change the A values that are read back after it closes.
    ''' </summary>
    Private Sub PrintSessionResultsUserInput(ByVal Upload As Boolean, ByVal PrintInfo As String)
        Dim PrintOptionsA(2) As Boolean
        Dim PrintOptionsB(2) As Boolean
        Dim PairHnC As Boolean
        Dim NationalFlags As Boolean
        Dim ShowDialog As System.Windows.Forms.DialogResult

        ' B(0) is True only when not uploading, and B(1) is True only for Pair competitions. A(1)
        ' starts False in both cases, while A(2) and B(2) follow UseNationalFlags.
        If Upload Then
            PrintOptionsB(0) = False
        Else
            PrintOptionsB(0) = True
        End If

        If Comp.Type = "Pair" Then
            PrintOptionsB(1) = True
            PrintOptionsA(1) = False
        Else
            PrintOptionsB(1) = False
            PrintOptionsA(1) = False
        End If

        If Comp.UseNationalFlags Then
            PrintOptionsB(2) = True
            PrintOptionsA(2) = True
        Else
            PrintOptionsB(2) = False
            PrintOptionsA(2) = False
        End If

        ' The dialog is disposed right after ShowDialog returns; a Cancel result prints nothing.
        With New frm_PrtSesSum(PrintOptionsA, PrintOptionsB)
            ShowDialog = .ShowDialog
            .Dispose()
        End With

        If ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        PairHnC = PrintOptionsA(1)
        NationalFlags = PrintOptionsA(2)

        ' When uploading, a single PrintSessionResults4 call with False and "All" runs whatever
        ' PairHnC is. Otherwise a call with False and "All" is followed by one with True and the
        ' chosen PrintInfo.
        If Upload Then
            If Not (PairHnC) Then
                PrintSessionResults4(False, "All", PairHnC, NationalFlags)
            End If
            If PairHnC Then
                PrintSessionResults4(False, "All", PairHnC, NationalFlags)
            End If
        Else
            If Not (PairHnC) Then
                PrintSessionResults4(False, "All", PairHnC, NationalFlags)
            End If

            If Not (PairHnC) Then
                PrintSessionResults4(True, PrintInfo, PairHnC, NationalFlags)
            End If

            If PairHnC Then
                PrintSessionResults4(False, "All", PairHnC, NationalFlags)
            End If

            If PairHnC Then
                PrintSessionResults4(True, PrintInfo, PairHnC, NationalFlags)
            End If
        End If
    End Sub

End Class
