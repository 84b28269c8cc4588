Imports System.IO

Partial Public Class frm_OSS
    Inherits Form

    ''' <summary>
    ''' Counts, for each tied team, how often it took each place in each run across the panel's
    ''' sessions. It then orders every tie-break group by count back, writes the order to the screen
    ''' and saves the competition.
    ''' </summary>
    Private Sub ExecuteCountBackTB1TB2(ByVal xPanel As Integer)
        Dim i, j, StartSession, EndSession, k, Session, Heat, Lines, Run As Integer
        Dim Done As Boolean
        Dim tmpPersonPos(,) As Integer 'Position (1st, 2nd 3rd....) i.e Number Of X....
        Dim PersonDone() As Boolean
        Dim SendResult As Boolean
        Dim p_List As New ArrayList
        Dim Msg, Msg2, Title As String
        Dim HeatIndex, LineIndex As Integer
        Dim tmpPos(,,) As String
        Dim UsedNumLines As Integer
        Dim NumXPos(,,) As Integer
        Dim MaxNumPlaces As Integer
        Dim QualifiedLines As Integer
        Dim PersonStr() As String
        Dim XPlaceNum As Integer

        Dim FileLine As String 'Only used during Test.
        Dim myWriter As StreamWriter             'Only used during Test.
        Dim myFileInfo As FileInfo
        Dim Exists As Boolean    'Only used during Test.
        Dim FileNum As Integer
        Dim FileVersion As Integer
        Dim foldError As Exception


        SendResult = True

        'Security Check.
        If Comp.TotalsOnly Then
            MsgBox("Count Back can't run with Totals Only.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "CB an TO error1")
            Exit Sub
        End If


        ' The starting value is above any real line count, so the loop below finds the smallest
        ' number of lines in any heat. Count back uses only places that every heat has, e.g. heats
        ' of 6 and 5 lines give places 1-5.
        UsedNumLines = 9999
        Select Case xPanel
            Case 1
                StartSession = 1
                EndSession = Comp.NumSessions
            Case 2
                If Comp.NumSemiFinals = 0 Then
                    StartSession = 1
                    EndSession = Comp.NumSessions
                Else
                    StartSession = Comp.NumSessions + 1
                    EndSession = Comp.NumSessions + Comp.NumSemiFinals
                End If
            Case Else
                MsgBox("Invalied value for xPanel = " & xPanel)
        End Select

        For Session = StartSession To EndSession
            For Heat = 1 To Comp.OssNumHeats(Session)
                If UsedNumLines > Comp.OssNumLines(Session, Heat) Then
                    UsedNumLines = Comp.OssNumLines(Session, Heat)
                End If
            Next
        Next

        ' The arrays are 1-based, so index 0 of each dimension is unused.
        ReDim NumXPos(TB_NumGroups(xPanel), TB_Pos.GetUpperBound(2), MaxUsedLines)
        ReDim tmpPos(TB_NumGroups(xPanel), TB_Pos.GetUpperBound(2), MaxUsedLines)

        For i = 1 To TB_NumGroups(xPanel)
            For j = 1 To TB_NumTPIinGroups(xPanel, i)
                For Session = StartSession To EndSession
                    Done = False

                    For Heat = 1 To Comp.OssNumHeats(Session)
                        'NOTE: That a Team can't draw the same Lane twice it UK System. So following is OK.
                        ' TB_UnitID Contains a Team. That Team has Drawn a lane in each session.
                        ' TB_UnitID(xPanel, i, j) is a specific Team in a specific Tie Break.
                        ' We are searching for the Team in the Session and Heat
                        For Lines = 1 To Comp.OssNumLines(Session, Heat)
                            If TB_UnitID(xPanel, i, j) = Comp.OssDraw(Session, Heat, Lines) Then
                                HeatIndex = Heat
                                LineIndex = Lines
                                Done = True
                            End If
                            If Done Then Exit For
                        Next
                        If Done Then Exit For
                    Next

                    For Run = 1 To Comp.OsxNumRaces(Session, HeatIndex)
                        'RRE() is sorted Lowest first, highest last.
                        Dim MyRRE As Single = Comp.OssRRE(Session, HeatIndex, Run, LineIndex)

                        'Find out if there are any better times than MyRRE.
                        p_List.Clear()
                        ' The 999 entry sits at index 0, so after the descending sort the highest
                        ' real value lands at index 1 and each list index equals the place. This
                        ' holds only while every value is below 999.
                        p_List.Add(999.0F)
                        For Lines = 1 To Comp.OssNumLines(Session, HeatIndex)
                            p_List.Add(CSng(Comp.OssRRE(Session, HeatIndex, Run, Lines)))
                        Next

                        'Now Sort and find Position of my time.
                        p_List.Sort()
                        ' The sort is ascending, so reversing it puts the highest value first. A
                        ' higher value means a better place.
                        p_List.Reverse()
                        'Now Find Match and Increase NumXPos().
                        For Lines = 1 To Comp.OssNumLines(Session, HeatIndex)
                            ' The first equal value in the list gives the place, so teams with the
                            ' same value share the better place, e.g. values 30, 30, 25 give
                            ' places 1, 1, 3.
                            If MyRRE = CSng(p_List(Lines)) Then
                                NumXPos(i, j, Lines) = NumXPos(i, j, Lines) + 1
                                Exit For '.  Lines
                            End If
                        Next

                    Next 'Run
                Next '   Session
            Next
        Next '        TB_NumGroups

        FileNum = 1

        If tpAutoTest AndAlso tp_PrintCountBackInfo Then
            'Version Number from Temp file.
            Try
                Using SR = New StreamReader("D:\AutoTestTemp\OSSupdate.txt")
                    FileLine = SR.ReadLine()
                End Using
            Catch exV As Exception
            End Try

            Try
                System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            Catch foldError
                MsgBox(foldError.Message)
            End Try

            Exists = False
            FileVersion = 0
            ' The first version number without a file is used, so earlier logs are kept, e.g. with
            ' v1 and v2 present this writes v3.
            Do While Exists = False
                FileVersion = FileVersion + 1
                myFileInfo = New FileInfo(spFullPrintFolderName & "CountBackInfo" & xPanel & "_v" & FileVersion & ".txt")
                If myFileInfo.Exists = False Then
                    Exists = True
                End If

            Loop
            myWriter = File.CreateText(spFullPrintFolderName & "CountBackInfo" & xPanel & "_v" & FileVersion & ".txt")

            ' The log lists every allocated place, which can be more places than the UsedNumLines
            ' that count back applies.
            QualifiedLines = NumXPos.GetUpperBound(2)
            For i = 1 To TB_NumGroups(xPanel)
                myWriter.WriteLine("")
                myWriter.WriteLine("")
                myWriter.WriteLine("**********************************************************")
                myWriter.WriteLine("TB group " & i & ":")
                For j = 1 To TB_NumTPIinGroups(xPanel, i)
                    myWriter.WriteLine("")
                    myWriter.WriteLine("  " & Comp.UnitName(TB_UnitID(xPanel, i, j)) & ":")
                    For k = 1 To QualifiedLines
                        myWriter.WriteLine("    Number of " & k & ". positions = " & NumXPos(i, j, k))
                    Next
                Next
            Next
            myWriter.WriteLine(vbCrLf & "Number of Lines that will be used = " & UsedNumLines)
            myWriter.Close()

        End If

        'Show Sort.
        'Apply CB for all possible places.
        '*** PLACE Sort of NumXPos. ***

        MaxNumPlaces = UsedNumLines
        For i = 1 To TB_NumGroups(xPanel)

            ReDim PersonStr(TB_NumTPIinGroups(xPanel, i))
            For j = 1 To TB_NumTPIinGroups(xPanel, i)
                PersonStr(j) = TB_UnitID(xPanel, i, j)
            Next
            ReDim PersonDone(TB_NumTPIinGroups(xPanel, i))

            'Do Countback Here.
            ReDim tmpPersonPos(MaxNumPlaces, TB_NumTPIinGroups(xPanel, i))

            For XPlaceNum = 1 To MaxNumPlaces
                For j = 1 To TB_NumTPIinGroups(xPanel, i)

                    ' This transposes the counts to (place, team) as ResolveTBWithCB expects.
                    tmpPersonPos(XPlaceNum, j) = NumXPos(i, j, XPlaceNum)
                Next
            Next
            'Now do CB on tmpPersonPos and find Order.

            ResolveTBWithCB(1, TB_NumTPIinGroups(xPanel, i), PersonStr, PersonDone, tmpPersonPos)

            'Write to panel
            For j = 1 To TB_NumTPIinGroups(xPanel, i)
                ' Only resolved teams get a position. Unresolved teams are left blank so they can
                ' be entered by hand.
                If PersonDone(j) Then
                    cbox_TB_Pos(xPanel, i, j).Text = CStr(j)
                    TB_Pos(xPanel, i, j) = CStr(j)
                Else
                    cbox_TB_Pos(xPanel, i, j).Text = ""
                    TB_Pos(xPanel, i, j) = ""
                End If
                lbl_TB_Name(xPanel, i, j).Text = Comp.UnitName(PersonStr(j))
                ' PersonStr comes back reordered, so the stored IDs are rewritten to match the
                ' names shown.
                TB_UnitID(xPanel, i, j) = PersonStr(j)

            Next

            For j = 1 To TB_NumTPIinGroups(xPanel, i)
                If PersonDone(j) = False Then
                    SendResult = False
                End If
            Next

        Next

        If SendResult = True Then
            'Done if SendResult = True. 
            Title = "Count Back Succeeded."
            Msg = "The Tie Break / Run Off has been resolved with use of Count Back." & vbCrLf & vbCrLf
            Msg2 = "Please verify and close the Tie-Break(s) manually."
            MessageBox.Show(Msg & Msg2, Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            'If SendResult = False then
            Title = "Count Back Error."
            Msg = "Not all the Lines in the Tie Break / Run Off could be resolved with use of Count Back. Please fill in the remaining manually." & vbCrLf & vbCrLf
            Msg2 = "Please refer to the Documentation, chapter called 'Count Back - Count Back limitations'"
            MessageBox.Show(Msg & Msg2, Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' Save Screen settings to Class
        WriteTB1TB2ToClass()

        ' The screen values are copied to the class first, so the saved file holds the new order.
        WriteCompFile(sp_CompFileName)

        LoadTieBreak(xPanel)

    End Sub


    ''' <summary>
    ''' Orders a tied group by its count of 1st places. Teams still equal are passed down, with
    ''' level 2 counts becoming level 1. Example: firsts A=2, B=2, C=1 gives A,B then C. Seconds
    ''' A=1, B=3 then give B, A, C. Teams still equal after the last level stay not Done.
    ''' </summary>
    Private Sub ResolveTBWithCB(ByVal GroupStart As Integer, ByVal GroupSize As Integer, ByRef orgTeamName() As String, _
                                ByRef Done() As Boolean, ByVal orgNumXPos(,) As Integer)
        ' GroupSize = How many in group Totalt.
        ' orgNumXPos(X-Place, Heat) Where the Tie-Break is orgTeamName(Heat)
        ' Level (1-X) -> Top team = Number 1.
        ' orgTeamName(orgDoneNum) = Top Team...

        ' IS DONE= True -> If Team has not been replicated in the Group. DONE = NOT DO CB next time.

        Dim i As Integer 'HEAT = in UnitNumber
        Dim DoneNum As Integer = 0
        Dim Level As Integer = GroupStart ' 
        ' This is the number of place levels left, and it shrinks by one with each recursive call,
        ' so the recursion ends when it reaches 1.
        Dim NumPass As Integer = orgNumXPos.GetUpperBound(0) ' Counts the number of times we will call ResolveTBWithCB(). NumPass
        Dim NumXPos(GroupSize) As Integer ' Contains the team in group NumXPos or Substitued Team...
        Dim UnitName(GroupSize) As String 'Makes a copy so we will not mess with original TB info.
        Dim PersonInd() As String
        Dim Done_Group() As Boolean
        Dim hwLev As Integer


        ' At least two teams are needed, because the check on the last team reads
        ' NumXPos(GroupSize - 1).
        If GroupSize < 2 Then
            MsgBox("Internal Error")
        End If


        For i = 1 To GroupSize
            UnitName(i) = orgTeamName(i)
            NumXPos(i) = orgNumXPos(1, i) ' Orders the Persons- Persons with highest number will be first...
        Next i

        '**************SORT
        CountBackSort(GroupSize, NumXPos, UnitName)
        '**************SORT

        For i = 1 To GroupSize - 1
            ' A team is Done only when its count is strictly between its neighbours' counts, or it
            ' is the strictly best first team.
            If NumXPos(i) > NumXPos(i + 1) Then ' Contains the team in group NumXPos or Substitued Team...
                'If persons above and below in X-place level, the person does not draw lots with anyone. 
                'Ergo Person is DONE (True) 
                If i = 1 Then
                    Done(i) = True
                ElseIf NumXPos(i) < NumXPos(i - 1) Then
                    Done(i) = True
                End If
                'NOTE - Othwerwise a Team will draw Lots for ever with a Team it is Identical with.
            ElseIf NumXPos(i) = NumXPos(i + 1) Then
                'IF there are more X Persons, see if Lot is enough or if persons MUST draw lots
                'If NumPass - Then Go down one level and see if this Person is identical with another Person.
                'Level = Depth of X-Level
                If NumPass > 1 Then
                    'Ind = Individuel
                    Dim StoreNum As Integer = i
                    Dim GroupSizeInd As Integer = 0
                    ' GroupSize = How many in group Totalt.
                    'Count number of Teams that has the same number as this Person.
                    'Increase GroupNum.
                    While (i <= GroupSize - 1 AndAlso NumXPos(i) = NumXPos(i + 1))
                        GroupSizeInd = GroupSizeInd + 1
                        ReDim Preserve PersonInd(GroupSizeInd)
                        PersonInd(GroupSizeInd) = UnitName(i)
                        i = i + 1
                    End While
                    'GroupSize = How many in group Totalt.
                    GroupSizeInd = GroupSizeInd + 1
                    ReDim Preserve PersonInd(GroupSizeInd)
                    PersonInd(GroupSizeInd) = UnitName(i)
                    ReDim Done_Group(GroupSizeInd)
                    'PersonPos() - Level 1-x -> What Pos will the Team have in next level

                    Dim PersonPosGroup(NumPass - 1, GroupSizeInd) As Integer
                    ' Level L of the subgroup takes the counts of place L+1, so the subgroup is
                    ' compared one place deeper.
                    For Level = 1 To NumPass - 1 'i.e. Don't do that for Top level since everyone talked to rise there. 
                        For hwLev = 1 To GroupSizeInd 'Number of Teams in it's group...
                            'Find Levels Postiotion for pesons in Group with Number = i, Go One Level deeper
                            '**************FIND
                            PersonPosGroup(Level, hwLev) = FindLevelPos(Level + 1, PersonInd(hwLev), orgTeamName, orgNumXPos)
                            '**************FIND

                        Next hwLev
                    Next Level

                    '**************CB
                    ResolveTBWithCB(StoreNum, GroupSizeInd, PersonInd, Done_Group, PersonPosGroup)
                    '**************CB

                    Level = 0
                    ' The subgroup's order and Done flags are written back into the slots the run
                    ' took, starting at StoreNum.
                    For hwLev = StoreNum To StoreNum + GroupSizeInd - 1
                        Level = Level + 1
                        UnitName(hwLev) = PersonInd(Level)
                        Done(hwLev) = Done_Group(Level)
                    Next hwLev

                Else 'IF NumPass = 1 - i.e. it is not possible to make the count back any deeper, we will have to draw lots...
                    'SO WE GO AHEAD TO EXAMINATION...
                    i = i + 1
                End If

            Else
                ' After the descending sort, a count lower than the next one cannot occur.
                MsgBox("Count Back Internal ERROR 2", vbCritical, "Count Back Internal ERROR")
            End If
        Next i
        ' ALways set the last Person as Done.
        If NumXPos(GroupSize) < NumXPos(GroupSize - 1) Then
            Done(GroupSize) = True
        End If

        ' orgTeamName is only reordered here at the end, because FindLevelPos reads it while the
        ' loop runs and needs its order to match the columns of orgNumXPos.
        For i = 1 To GroupSize
            orgTeamName(i) = UnitName(i)
        Next

    End Sub
    Private Function FindLevelPos(ByVal Level As Integer, ByVal TeamName As String, ByVal orgTeamName() As String, ByVal orgNumXPos(,) As Integer) As Integer
        Dim i As Integer
        Dim PersonPos As Integer
        ' The team is matched against the original column order of orgNumXPos. If the team is not
        ' found, 0 is returned. If a name appears twice, the last match wins.
        For i = 1 To orgTeamName.Length - 1
            If TeamName = orgTeamName(i) Then
                PersonPos = orgNumXPos(Level, i)
            End If
        Next i
        Return PersonPos
    End Function
    Private Sub CountBackSort(ByVal NumToSort As Integer, ByRef NumXPos() As Integer, ByRef Name() As String)
        Dim i As Integer
        Dim TempStr As String
        Dim TempInt As Integer

        ' This is a bubble sort that repeats until a pass makes no swap. The strict comparison
        ' keeps teams with equal counts in their current order.
        Dim KlaarB As Boolean = False
        While KlaarB = False
            KlaarB = True

            For i = 1 To NumToSort - 1
                'If Lap time of Person below is better, swap them.
                If NumXPos(i) < NumXPos(i + 1) Then

                    KlaarB = False

                    TempStr = Name(i)
                    Name(i) = Name(i + 1)
                    Name(i + 1) = TempStr

                    TempInt = NumXPos(i)
                    NumXPos(i) = NumXPos(i + 1)
                    NumXPos(i + 1) = TempInt

                End If
            Next i

        End While

    End Sub
    Private Sub PrintCountBackInfo(ByVal Type As String, ByVal NumLinesToUse As Integer, ByVal NumXPositions(,,) As Integer)
        'Used for Test only.
    End Sub

End Class
