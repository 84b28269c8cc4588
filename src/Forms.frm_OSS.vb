' Runs the tie-break panels of the form: it closes tie-break groups, saves their order and prints
' panel snapshots. Closing a group checks that every position is filled and asks for confirmation.
' It then sorts the group's units by position and writes that order into the session's
' SesPreResUnitID ranking. Next it refreshes the semifinal or final names and saves the
' competition file. Panel 1 works on the last regular session and panel 2 on the last semifinal
' session. The TB_* arrays are shared state indexed (panel, group[, unit]) from 1, and
' ReDimPreserveTBArrays grows all of them together so their bounds stay equal.
Imports BralaRa.M3
Imports BralaRa.M3b
Imports BralaRa.M12
Imports BralaRa.M13
Imports BralaRa.M14
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

#Region "Declarations part 2"
    ''' <summary>
    ''' Background colours for the panel states; the closed colour is applied to pnl_TB once every
    ''' group in a panel has been processed.
    ''' </summary>
    Private ColorPanelClosed As Color
    Private ColorPanelOpen As Color
    Private ColorPanelStart As Color

    ''' <summary>
    ''' Splits the button name on "." into panel and group, so a button named "2.1" closes group 1
    ''' of panel 2; the first part is passed as ProcessTieBreakOK2's xPanel even though it is stored
    ''' in xTBG.
    ''' </summary>
    Private Sub Handler_btn_TieBreakOK2(ByVal Sender As Object, ByVal e As EventArgs)
        Dim ThisButtonName As String = CType(Sender, Button).Name
        Dim myArray() As String
        Dim xTB, xTBG As Integer

        myArray = ThisButtonName.Split(CChar("."))
        xTBG = CInt(myArray(0))
        xTB = CInt(myArray(1))

        ProcessTieBreakOK2(xTBG, xTB)

    End Sub

    ''' <summary>
    ''' The button name is the bare panel number. This handler writes TieBreakPanel&lt;n&gt;.txt
    ''' into the print folder, replacing any earlier file of that name, unlike the versioned files
    ''' of PrintTieBreakPanel.
    ''' </summary>
    Private Sub Handler_btn_TieBreakPrint(ByVal Sender As Object, ByVal e As EventArgs)
        Dim myPanel As Integer
        Dim TB As Integer
        Dim TBG As Integer
        Dim oneLine As String
        Dim TBfile As System.IO.StreamWriter

        myPanel = CInt(CType(Sender, Button).Name)

        ' If the folder cannot be created, the error is only shown, and CreateText below then
        ' fails on the missing path.
        Try
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
        Catch xxx As Exception
            MsgBox(xxx.Message)
        End Try
        TBfile = System.IO.File.CreateText(spFullPrintFolderName & "TieBreakPanel" & myPanel & ".txt")

        For TBG = 1 To TB_NumGroups(myPanel)
            TBfile.WriteLine("")
            TBfile.WriteLine("")
            TBfile.WriteLine("**********************************")
            TBfile.WriteLine("TB group " & TBG & ":")
            For TB = 1 To TB_NumTPIinGroups(myPanel, TBG)
                TBfile.WriteLine("")
                ' Builds a fixed-width line. The position is padded and cut to 8 characters, two
                ' leading spaces included. The name is padded and cut so the line is 30
                ' characters, which leaves it 22. Points follow after two spaces. For example,
                ' position "3" gives "  3     " and the points start at character 33.
                oneLine = "  " & cbox_TB_Pos(myPanel, TBG, TB).Text & "           "
                oneLine = Microsoft.VisualBasic.Left(oneLine, 8) & lbl_TB_Name(myPanel, TBG, TB).Text & "                                 "
                oneLine = Microsoft.VisualBasic.Left(oneLine, 30) & "  " & lbl_TB_Points(myPanel, TBG, TB).Text
                TBfile.WriteLine(oneLine)
            Next
        Next

        TBfile.Close()

        MsgBox("The displayed TieBreak Panel has been printed", MsgBoxStyle.Information, "TB Panel " & myPanel & " printed")

    End Sub


    ''' <summary>
    ''' Writes a snapshot only when tpAutoTest is set. Each call gets a new file, so "Finished" and
    ''' "Empty" snapshots of the same panel build up as _v1, _v2, and so on.
    ''' </summary>
    Private Sub PrintTieBreakPanel(ByVal xPanel As Integer, ByVal WithResults As Boolean)
        Dim TB As Integer
        Dim TBG As Integer
        Dim oneLine As String
        Dim Suffix As String
        Dim TBfile As System.IO.StreamWriter
        Dim xVersion As Integer
        Dim xInfo As String
        Dim FInfo As System.IO.FileInfo
        Dim Sucess As Boolean
        If Not tpAutoTest Then
            Exit Sub
        End If

       'Changed 1.4.10
      
        Try
            Using sw As New System.IO.StreamReader("D:\AutoTestTemp\OSSupdate.txt")
               
                Dim myLine As String = sw.ReadLine

            End Using
        Catch ex As Exception
           'Nothing
        End Try
        'End of change 1.4.10
        Sucess = False
        xVersion = 0

        If WithResults Then
            Suffix = "_Finished"
        Else
            Suffix = "_Empty"
        End If
        Try
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
        Catch sException As Exception
            MsgBox(sException.Message)
        End Try
        ' Probes version numbers from 1 upward and stops at the first file name that does not
        ' exist; if _v1 and _v2 exist, the snapshot goes to _v3.
        Do Until Sucess = True
            xVersion += 1
            FInfo = New System.IO.FileInfo(spFullPrintFolderName & "TieBreakPanel" & xPanel & Suffix & "_v" & xVersion & ".txt")
            If Not FInfo.Exists Then
                Sucess = True
            End If
        Loop
        TBfile = System.IO.File.CreateText(spFullPrintFolderName & "TieBreakPanel" & xPanel & Suffix & "_v" & xVersion & ".txt")
        xInfo = "This file containes a snapshot of Tie-Break panel " & xPanel & " - (v" & xVersion
        If WithResults Then
            xInfo = xInfo & ", Resolved)."
        Else
            xInfo = xInfo & ", Empty)."
        End If
        TBfile.WriteLine(xInfo)

        For TBG = 1 To TB_NumGroups(xPanel)
            TBfile.WriteLine("")
            TBfile.WriteLine("")
            TBfile.WriteLine("**********************************")
            TBfile.WriteLine("TB group " & TBG & ":")
            For TB = 1 To TB_NumTPIinGroups(xPanel, TBG)
                TBfile.WriteLine("")
                oneLine = "  " & cbox_TB_Pos(xPanel, TBG, TB).Text & "           "
                oneLine = Microsoft.VisualBasic.Left(oneLine, 8) & lbl_TB_Name(xPanel, TBG, TB).Text & "                                 "
                oneLine = Microsoft.VisualBasic.Left(oneLine, 30) & "  " & lbl_TB_Points(xPanel, TBG, TB).Text
                TBfile.WriteLine(oneLine)
            Next
        Next

        TBfile.Close()

    End Sub


    ''' <summary>
    ''' Shows a message and then ends the whole application with End; the working close path is
    ''' ProcessTieBreakOK2.
    ''' </summary>
    Private Sub ProcessTieBreakOK(ByVal xPanel As Integer)
        MsgBox("Do Not Run")
        End
    End Sub

    ''' <summary>
    ''' Closes one tie-break group. The steps run in this order: validate, confirm, lock the
    ''' controls, sort the group by its entered positions and write the order into the session
    ''' ranking. After that it refreshes the semifinal or final names, closes the panel if no open
    ''' groups remain, and saves.
    ''' </summary>
    Private Sub ProcessTieBreakOK2(ByVal xPanel As Integer, ByVal TBG As Integer)
        'TBG = Tie-Break Group, one tie with several tied TPI's

        Dim Pos1TPI As String
        Dim Pos2TPI As String
        Dim TempString As String
        Dim xSession As Integer
        Dim TB As Integer
        Dim Task, TaskInfo As String
        Dim TempUnitID(), TempPointString As String
        Dim TempPointint As Double
        Dim Sort1 As Boolean
        Dim Sort2 As Boolean
        Dim EndProcess2 As Boolean
        Dim CharPosA, CharPosB, CharPosC, CharPos1, CharPos2 As Integer
        Dim InfoMessage, String1, String2, String3, String4, String5 As String
        Dim Str0, Str1, Str2, Str3, Str4, Str5, Str6, Str7, Str8, Str9, Str10, Str11, Str12, Str13, Str14, Str15, Str16, Str17, Str18, Str19, Str20 As String
        Dim ANumber As Boolean
        Dim Str20ANumber, StrANumber As String
        Dim FoundPlace As Boolean
        'This function can only proceess the one and only possibel tie break group.
        'TB1 can have 2 and only 2 tie groups.  T2 can only have 1.

        If Not (xPanel = 1) And Not (xPanel = 2) Then
            MsgBox("Internal ERROR in ProcessTieBreakOK!")
        End If
        TempPointString = ""
        ' Every position combo in the group must hold text before closing; this also keeps the
        ' CInt conversions in the sort from seeing empty strings.
        For TB = 1 To TB_NumTPIinGroups(xPanel, TBG)
            If cbox_TB_Pos(xPanel, TBG, TB).Text = "" Then
                MsgBox("You must fill in all the Tie-break positions before Closing this Tie Break group!")
                Exit Sub
            End If
        Next TB


        EndProcess2 = False

        Task = "Closing a Tie Break Group"
        String1 = "                 **** WARNING! ****" + vbCrLf + vbCrLf
        String2 = "You are about to close a Tie Break group" + vbCrLf + vbCrLf
        String3 = "Once this Tie Break group is closed you will not be able to do any changes to the Tie Break results entered." + vbCrLf + vbCrLf
        String4 = "Be certain that ALL info entered, are approved by the referee before closing." + vbCrLf + vbCrLf
        String5 = "Write 'CLOSE' and press OK to CLOSE the Tie Break group."
        ' Test mode skips the dialog. Otherwise the group closes only if the user types "close" in
        ' any letter case. A cancelled InputBox returns an empty string and so leaves the group
        ' open.
        If Comp.OSSTestMode Then
            EndProcess2 = True
        Else
            TaskInfo = InputBox(String1 & String2 & String3 & String4 & String5, Task)
            If TaskInfo.ToLower = "close" Then
                EndProcess2 = True
            End If
        End If

        If Not EndProcess2 Then
            Exit Sub
        End If

        ' The sort below reads TB_Pos and TB_UnitID, so the entered input has to be moved into
        ' them first; the inline comment says this call does that.
        RegistrateTBUserInput(xPanel)   'Means MoveAllTBInputToClass
        For TB = 1 To TB_NumTPIinGroups(xPanel, TBG)
            cbox_TB_Pos(xPanel, TBG, TB).Enabled = False
        Next
        ' Marking the group processed matters for the all-groups check further down, which decides
        ' whether the whole panel is closed.
        TB_Processed(xPanel, TBG) = True
        lbl_TBG_Status(xPanel, TBG).Text = "Closed"
        lbl_TBG_Status(xPanel, TBG).ForeColor = Color.Red
        btn_TieBreakOK2(xPanel, TBG).Enabled = False

        Sort1 = False
        Sort2 = False
        ' Bubble sort in ascending numeric order of position, swapping each unit ID together with
        ' its position. For example, positions "2","1","3" swap on the first pass into
        ' "1","2","3". A second pass with no swaps then ends the loop. Equal positions are never
        ' swapped, so they keep their order.
        Do Until Sort1
            Sort1 = True
            For TB = 1 To TB_NumTPIinGroups(xPanel, TBG) - 1
                If CInt(TB_Pos(xPanel, TBG, TB)) > CInt(TB_Pos(xPanel, TBG, TB + 1)) Then
                    Sort1 = False

                    Pos1TPI = TB_Pos(xPanel, TBG, TB)
                    Pos2TPI = TB_Pos(xPanel, TBG, TB + 1)
                    TB_Pos(xPanel, TBG, TB) = Pos2TPI
                    TB_Pos(xPanel, TBG, TB + 1) = Pos1TPI

                    Pos1TPI = TB_UnitID(xPanel, TBG, TB)
                    Pos2TPI = TB_UnitID(xPanel, TBG, TB + 1)
                    TB_UnitID(xPanel, TBG, TB) = Pos2TPI
                    TB_UnitID(xPanel, TBG, TB + 1) = Pos1TPI
                End If
            Next TB
        Loop
        ' Shows the sorted order back in the disabled combos and name labels, so the closed group
        ' reads top to bottom by position.
        For TB = 1 To TB_NumTPIinGroups(xPanel, TBG)
            cbox_TB_Pos(xPanel, TBG, TB).Text = TB_Pos(xPanel, TBG, TB)

            lbl_TB_Name(xPanel, TBG, TB).Text = Comp.UnitName(TB_UnitID(xPanel, TBG, TB))

        Next TB


        'Write to SesPreResUnitID
        'TB1
        Select Case xPanel
            ' Panel 1 resolves the last regular session. Panel 2 resolves the session after one
            ' semifinal, or the last regular session when there are no semifinals. Any other
            ' semifinal count only shows a message and leaves xSession at 0.
            Case 1
                xSession = Comp.NumSessions
            Case 2
                Select Case Comp.NumSemiFinals
                    Case 0
                        xSession = Comp.NumSessions
                    Case 1
                        xSession = Comp.NumSessions + Comp.NumSemiFinals
                    Case Else
                        MsgBox("Error in ProcessTieBreakOK")
                End Select
            Case Else
                MsgBox("Error in ProcessTieBreakOK")
        End Select
        ReDim TempUnitID(Comp.OssNumTPI(xSession))
        For TB = 1 To Comp.OssNumTPI(xSession)
            TempUnitID(TB) = SesPreResUnitID(xSession, TB)
        Next
        TempPointint = 0
        ' Finds the first slot in the session ranking whose total equals the group's tied points,
        ' taken from the first member's label. It writes the sorted units into that slot and the
        ' ones after it. For example, tied units in slots 5 to 7 sorted as U7, U5, U6 land in that
        ' order in slots 5, 6 and 7. Because of this, tied units must sit next to each other in
        ' the ranking.
        For TB = 1 To Comp.OssNumTPI(xSession)
            If CDbl(Comp.OssGTorTotal(SesPreResUnitID(xSession, TB), xSession)) = CDbl(lbl_TB_Points(xPanel, TBG, 1).Text) Then
                For xTB = 1 To TB_NumTPIinGroups(xPanel, TBG)
                    SesPreResUnitID(xSession, TB + (xTB - 1)) = TB_UnitID(xPanel, TBG, xTB)
                Next
                Exit For
            End If
        Next
        'Write Semis
        If xPanel = 1 Then
            If Not (Comp.LowerFinals) Then
                PopulateTPISemiFinalNames5()
            Else
                If Not (Comp.SemiFinalsStarted()) Then
                    PopulateTPISemiFinalNames5()
                End If
                PopulateTPIFinalNames6(xPanel, TBG)
            End If
        ElseIf xPanel = 2 Then
            PopulateTPIFinalNames6(xPanel, TBG)
            If Comp.LowerFinals Then
                CalculateBfinal()
            End If
        Else
            'Internal error
        End If

        'Close the panel if all groups are done, and if we are running the last Tiebreak panel.
        EndProcess2 = True
        ' The panel counts as finished only when every group in it is processed; only then is its
        ' status set to Closed, its colour changed and the panel reloaded.
        For TB = 1 To TB_NumGroups(xPanel)
            If Not TB_Processed(xPanel, TB) Then
                EndProcess2 = False
            End If
        Next

        If EndProcess2 Then
            Select Case xPanel
                Case 1
                    'We are running TB2 now
                Case 2
                    'TB1 done
                Case Else
                    MsgBox("Invalied value for xPanel: " & xPanel)
            End Select
            TB_Status(xPanel) = TBStatus.Closed
            pnl_TB(xPanel).BackColor = ColorPanelClosed
            LoadTieBreak(xPanel)

        End If

        ' Saves after every closed group, not only when the panel closes, so a closed group
        ' survives a restart.
        WriteTB1TB2ToClass()
        WriteCompFile(sp_CompFileName)

        If tpAutoTest = True Then
            PrintTieBreakPanel(xPanel, True)
        End If

    End Sub

    ''' <summary>
    ''' Grows all the TB arrays so they hold at least xTBGroup groups and xNumTPI units while
    ''' keeping their contents; they never shrink. VB's ReDim Preserve can only resize the last
    ''' dimension, so the data is copied through temporary arrays and back.
    ''' </summary>
    Private Sub ReDimPreserveTBArrays(ByVal xTBGroup As Integer, ByVal xNumTPI As Integer)
        Dim Dim1 As Integer
        Dim Dim2 As Integer
        Dim Dim1X As Integer
        Dim Dim2X As Integer
        Dim TempTB_NumTPIinGroups(,) As Integer
        Dim TempTB_GroupDescription(,) As String
        Dim TempTB_StartLowestFinal(,) As String
        Dim TempTB_Processed(,) As Boolean
        Dim TempTB_Pos(,,) As String
        Dim TempTB_UnitID(,,) As String
        Dim i, ii As Integer
        Dim xi As Integer

        Dim1 = TB_Pos.GetUpperBound(1)
        Dim2 = TB_Pos.GetUpperBound(2)
        If Not (Dim1 = TB_UnitID.GetUpperBound(1)) Or Not (Dim1 = TB_UnitID.GetUpperBound(1)) Or Not (Dim1 = TB_NumTPIinGroups.GetUpperBound(1)) Then
            MsgBox("Error in ReDimPreserveTB. Uneven Array in demention 1")
        End If
        If Not (Dim2 = TB_UnitID.GetUpperBound(2)) Or Not (Dim2 = TB_UnitID.GetUpperBound(2)) Then
            MsgBox("Error in ReDimPreserveTB. Uneven Array in demention 2")
        End If
        ' Nothing to do when both requested sizes already fit. For example, current bounds (2,3,8)
        ' and a request for (5,6) give new bounds (2,5,8), because only the group dimension has to
        ' grow.
        If xTBGroup <= Dim1 And xNumTPI <= Dim2 Then
            Exit Sub
        End If

        Dim1X = Dim1
        If xTBGroup > Dim1 Then
            Dim1X = xTBGroup
        End If
        Dim2X = Dim2
        If xNumTPI > Dim2 Then
            Dim2X = xNumTPI
        End If

        ReDim TempTB_NumTPIinGroups(2, Dim1X)
        ReDim TempTB_GroupDescription(2, Dim1X)
        ReDim TempTB_StartLowestFinal(2, Dim1X)
        ReDim TempTB_Processed(2, Dim1X)
        ReDim TempTB_Pos(2, Dim1X, Dim2X)
        ReDim TempTB_UnitID(2, Dim1X, Dim2X)

        ' The copy loops start at index 1, so only indexes from 1 up are carried over; the panel
        ' dimension is fixed at 2.
        For i = 1 To 2
            For ii = 1 To Dim1
                TempTB_NumTPIinGroups(i, ii) = TB_NumTPIinGroups(i, ii)
                TempTB_GroupDescription(i, ii) = TB_GroupDescription(i, ii)
                TempTB_StartLowestFinal(i, ii) = TB_StartLowestFinal(i, ii)
                TempTB_Processed(i, ii) = TB_Processed(i, ii)
                For xi = 1 To Dim2
                    TempTB_Pos(i, ii, xi) = TB_Pos(i, ii, xi)
                    TempTB_UnitID(i, ii, xi) = TB_UnitID(i, ii, xi)
                Next
            Next
        Next

        ReDim TB_NumTPIinGroups(2, Dim1X)
        ReDim TB_GroupDescription(2, Dim1X)
        ReDim TB_StartLowestFinal(2, Dim1X)
        ReDim TB_Processed(2, Dim1X)
        ReDim TB_Pos(2, Dim1X, Dim2X)
        ReDim TB_UnitID(2, Dim1X, Dim2X)

        For i = 1 To 2
            For ii = 1 To Dim1
                TB_NumTPIinGroups(i, ii) = TempTB_NumTPIinGroups(i, ii)
                TB_GroupDescription(i, ii) = TempTB_GroupDescription(i, ii)
                TB_StartLowestFinal(i, ii) = TempTB_StartLowestFinal(i, ii)
                TB_Processed(i, ii) = TempTB_Processed(i, ii)
                For xi = 1 To Dim2
                    TB_Pos(i, ii, xi) = TempTB_Pos(i, ii, xi)
                    TB_UnitID(i, ii, xi) = TempTB_UnitID(i, ii, xi)
                Next
            Next
        Next


        Exit Sub

    End Sub

    Private Sub ReDimPreserveTBCtrlArrays(ByVal Dim1 As Integer, ByVal Dim2 As Integer)
        'Only to be run from 2nd level Splash
        'THIS IS NOT USED !!!!!!!!!
        Exit Sub
    End Sub

    ''' <summary>
    ''' Builds a group title from a start and end heat, where 1 to 20 map to the letters A to T. For
    ''' example, (1, 3) gives "A final - C final". For panel 1 with lower finals, a start of 1 or 2
    ''' gives "SemiFinal" instead. Heats above 20 become "xx final" or "yy final". A start that is
    ''' not below the end only shows a message, and the title is still built.
    ''' </summary>
    Private Function BuildTBGTitle(ByVal TBtype As Integer, ByVal StartHeat As Integer, ByVal EndHeat As Integer) As String
        'TBType = 1 = TB1 , TBType = 2 = TB2
        'StartHeat = 1 = A Final , ..7 = G Final

        If StartHeat = EndHeat Then
            MsgBox("Internal Error in BuildTBGTitle")
        End If
        If StartHeat >= EndHeat Then
            MsgBox("Internal Error in BuildTBGTitle")
        End If

        If StartHeat = 1 Then
            BuildTBGTitle = "A final"
            If TBtype = 1 Then
                If Comp.LowerFinals Then
                    BuildTBGTitle = "SemiFinal"
                End If
            End If
        End If
        If EndHeat = 1 Then
            BuildTBGTitle = BuildTBGTitle & " - A final"
        End If
        If StartHeat = 2 Then
            BuildTBGTitle = "B final"
            If TBtype = 1 Then
                If Comp.LowerFinals Then
                    BuildTBGTitle = "SemiFinal"
                End If
            End If
        End If
        If EndHeat = 2 Then
            BuildTBGTitle = BuildTBGTitle & " - B final"
        End If
        If StartHeat = 3 Then
            BuildTBGTitle = "C final"
        End If
        If EndHeat = 3 Then
            BuildTBGTitle = BuildTBGTitle & " - C final"
        End If
        If StartHeat = 4 Then
            BuildTBGTitle = "D final"
        End If
        If EndHeat = 4 Then
            BuildTBGTitle = BuildTBGTitle & " - D final"
        End If
        If StartHeat = 5 Then
            BuildTBGTitle = "E final"
        End If
        If EndHeat = 5 Then
            BuildTBGTitle = BuildTBGTitle & " - E final"
        End If
        If StartHeat = 6 Then
            BuildTBGTitle = "F final"
        End If
        If EndHeat = 6 Then
            BuildTBGTitle = BuildTBGTitle & " - F final"
        End If
        If StartHeat = 7 Then
            BuildTBGTitle = "G final"
        End If
        If EndHeat = 7 Then
            BuildTBGTitle = BuildTBGTitle & " - G final"
        End If
        If StartHeat = 8 Then
            BuildTBGTitle = "H final"
        End If
        If EndHeat = 8 Then
            BuildTBGTitle = BuildTBGTitle & " - H final"
        End If
        If StartHeat = 9 Then
            BuildTBGTitle = "I final"
        End If
        If EndHeat = 9 Then
            BuildTBGTitle = BuildTBGTitle & " - I final"
        End If
        If StartHeat = 10 Then
            BuildTBGTitle = "J final"
        End If
        If EndHeat = 10 Then
            BuildTBGTitle = BuildTBGTitle & " - J final"
        End If
        If StartHeat = 11 Then
            BuildTBGTitle = "K final"
        End If
        If EndHeat = 11 Then
            BuildTBGTitle = BuildTBGTitle & " - K final"
        End If
        If StartHeat = 12 Then
            BuildTBGTitle = "L final"
        End If
        If EndHeat = 12 Then
            BuildTBGTitle = BuildTBGTitle & " - L final"
        End If
        If StartHeat = 13 Then
            BuildTBGTitle = "M final"
        End If
        If EndHeat = 13 Then
            BuildTBGTitle = BuildTBGTitle & " - M final"
        End If
        If StartHeat = 14 Then
            BuildTBGTitle = "N final"
        End If
        If EndHeat = 14 Then
            BuildTBGTitle = BuildTBGTitle & " - N final"
        End If
        If StartHeat = 15 Then
            BuildTBGTitle = "O final"
        End If
        If EndHeat = 15 Then
            BuildTBGTitle = BuildTBGTitle & " - O final"
        End If
        If StartHeat = 16 Then
            BuildTBGTitle = "P final"
        End If
        If EndHeat = 16 Then
            BuildTBGTitle = BuildTBGTitle & " - P final"
        End If
        If StartHeat = 17 Then
            BuildTBGTitle = "Q final"
        End If
        If EndHeat = 17 Then
            BuildTBGTitle = BuildTBGTitle & " - Q final"
        End If
        If StartHeat = 18 Then
            BuildTBGTitle = "R final"
        End If
        If EndHeat = 18 Then
            BuildTBGTitle = BuildTBGTitle & " - R final"
        End If
        If StartHeat = 19 Then
            BuildTBGTitle = "S final"
        End If
        If EndHeat = 19 Then
            BuildTBGTitle = BuildTBGTitle & " - S final"
        End If
        If StartHeat = 20 Then
            BuildTBGTitle = "T final"
        End If
        If EndHeat = 20 Then
            BuildTBGTitle = BuildTBGTitle & " - T final"
        End If
        If StartHeat > 20 Then
            BuildTBGTitle = "xx final"
        End If
        If EndHeat > 20 Then
            BuildTBGTitle = BuildTBGTitle & " - yy final"
        End If

    End Function

    ''' <summary>
    ''' Gives the status label text for a group's processed flag, the same "Closed" text that
    ''' ProcessTieBreakOK2 sets when it closes a group.
    ''' </summary>
    Private Function GetTBGStatus(ByVal TBGStatus As Boolean) As String
        If TBGStatus Then
            GetTBGStatus = "Closed"
        End If
        If Not TBGStatus Then
            GetTBGStatus = "Open"
        End If


    End Function


    ''' <summary>
    ''' Gives the status colour: red for closed, matching the colour set when a group is closed, and
    ''' green for open.
    ''' </summary>
    Private Function GetTBGStatusForeColor(ByVal TBGStatus As Boolean) As Color
        GetTBGStatusForeColor = Nothing
        If TBGStatus Then
            GetTBGStatusForeColor = Color.Red
        End If
        If Not TBGStatus Then
            GetTBGStatusForeColor = Color.Green
        End If


    End Function

#End Region


End Class
