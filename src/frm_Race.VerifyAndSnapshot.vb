' Checks whether the race-selection form is complete, saves its race settings, and writes text
' snapshots of the form, but the snapshots are written only in automated test mode. VerifyData
' reads the race and tie-break combo boxes to set the mandatory-data flag and the print and upload
' buttons. It then reads the race names stored in Comp to set RaceOnlyPrintEmptySS.
' SaveDefaultMandentoryValues recomputes Comp.MaxNumRaces, which DumpSnapShotFormInfo uses as its
' count of race rows, so a stale maximum changes the rows printed. State is shared through Comp
' and the form's control arrays, indexed by column 1..Comp.LastFinal and race row 1..NumRaces.
Imports System.IO

Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form

    '###Global
    '%%%%%%% Control Arrays %%%%%%%

    '=====================================================================================
    Private Sub SaveDefaultMandentoryValues()
        'After leaving this form these values are saved.
        'If these values are NOT saved then a User will be forced to return to this form and complete the data entry needed.

        '*** Maximum Number of Races ***
        Comp.MaxNumRaces = 0
        ' MaxNumRaces is reset to 0 above and then raised to the largest NumRaces over columns
        ' 1..LastFinal, so it can also shrink when a column loses races. Example: NumRaces = 4, 6,
        ' 5 gives 6. If LastFinal is below 1 the loop is skipped and the maximum stays 0.
        For j = 1 To Comp.LastFinal
            If Comp.MaxNumRaces < Comp.NumRaces(j) Then Comp.MaxNumRaces = Comp.NumRaces(j)
        Next

        '=================================  Save Data to xxx.Comp file  ======================================================
        WriteCompFile(M12.sp_CompFileName)

        'Update Status Variables
        Comp.FormIsSaved(2) = True

    End Sub

    Private Sub BringForewardChangesToOSS()
    End Sub
    ''' <summary>
    ''' Runs two separate checks. The first uses the combo boxes on screen and sets the mandatory
    ''' flag and the button states. The second uses the race names already held in Comp and sets
    ''' RaceOnlyPrintEmptySS.
    ''' </summary>
    Private Sub VerifyData()
        ' Reused for both checks and set back to True before each one.
        Dim HasData As Boolean

        '==================================================================================================================================
        '*** Verify that REQUIRED portions of the Form have been completed. ***
        '==================================================================================================================================
        '   Required Races and TB must be completed
        '
        'Note: To enable the Print and Upload Buttons, the INTERNATIONAL Files MUST have data. 
        '       However, the user can CHOOSE to NOT use the INTERNATIONAL files, i.e, Pony, Domestic and Custom race sets.
        '################################################################################################################
        HasData = True

        ' Exit For leaves only the innermost loop, so the outer loop needs its own exit test
        ' below. Without it, later columns would still be scanned, although the result would not
        ' change.
        For k = 1 To Comp.LastFinal
            For r = 1 To Comp.NumRaces(k)
                ' A single empty race box anywhere in the columns makes the form incomplete.
                If cbox_Race(k, r).Text = "" Then HasData = False
                If Not HasData Then Exit For
            Next
            If Not HasData Then Exit For
        Next
        ' Tie-break boxes are checked only when every race box is filled. With NumTBRaces = 0 this
        ' loop does nothing, so tie-breaks add no requirement.
        If HasData Then
            For k = 1 To Comp.NumTBRaces
                If cbox_TieBreakRace(k).Text = "" Then HasData = False
            Next
        End If

        ' The flag is written in both branches, so a form that was complete loses the flag as soon
        ' as a box is cleared.
        If HasData Then
            Comp.FormHasMandentoryData(1, 2) = True
        Else
            Comp.FormHasMandentoryData(1, 2) = False
        End If

        'Set enable states
        If HasData Then
            ' All three buttons are switched together, so none of them can be used until every
            ' required box has text.
            btn_PrintRaces.Enabled = True
            btn_PrintEquipment.Enabled = True
            btn_UploadRaceList.Enabled = True
        Else
            btn_PrintRaces.Enabled = False
            btn_PrintEquipment.Enabled = False
            btn_UploadRaceList.Enabled = False
        End If


        '=================================================================================================================================
        '*** Determine if SS should have"Session/Semi-Final/Final" and Races printed out by Excel ***
        '===================================================================================================================================
        ' A.   Has Race info been already stored in the backend file?
        ' YES.   Then Print update the Spreadsheet with the Race info (which is allways used by backend code to pass data to Non Individual Forms).
        ' 
        ' B.  Has Race info been entered in a given session?
        '           YES.   Then Print that Session, all its Race info, and Non Individual Forms under that Session.
        '           NO.  Then "DO NOT Print that session and ALL Non Individual Forms under that Session".

        ' ### Test for Condition "A" ###
        HasData = True
        ' A column with zero races fails this check outright, even though the combo-box check
        ' above simply skips such a column. Example: NumRaces = 4, 0, 5 gives HasData = False at
        ' column 2.
        For k = 1 To Comp.LastFinal
            If Comp.NumRaces(k) = 0 Then
                HasData = False
                Exit For
            Else
                For r = 1 To Comp.NumRaces(k)
                    ' IsNullOrEmpty treats an unset entry in RaceName the same as an empty name.
                    If String.IsNullOrEmpty(Comp.RaceName(k, r)) Then
                        HasData = False
                        Exit For
                    End If
                Next
            End If
            ' Needed for the same reason as the earlier scan: the Exit For above leaves only the
            ' race loop.
            If Not HasData Then Exit For
        Next
        ' Taken together with the next line, this makes RaceOnlyPrintEmptySS equal to HasData.
        If HasData Then Comp.RaceOnlyPrintEmptySS = True 'SAme Data in Excel File as in GP Backend File
        If HasData = False Then Comp.RaceOnlyPrintEmptySS = False 'Empty Data in Excel File 

    End Sub
    '=====================================================================================
    Private Sub DumpSnapShotFormInfo(ByVal ActionType As String)
        'Creates a snapshot of the data displayed on the Form.
        'Note: Each call creates a NEW and appropriately titled Snapshot file - nothing is overwritten.
        '#####################################################################################################
        Dim NewTitle As String
        Dim TypeCode As String
        ' Starts as "" so it always has a value. An unknown ActionType exits before it is used.
        Dim Reason As String = ""
        Dim Linestr As String
        Dim tstr As String
        Dim RaceTypeStr As String
        Dim AfinalStr As String
        Dim FileWriter As StreamWriter

        ' Outside automated test mode no snapshot file is created and CreateJSON is not called.
        If Not tpAutoTest Then Exit Sub

        ' Turns the caller's action code into the sentence written to the file. A new caller must
        ' add its code here, or it gets the message box and no file is written.
        Select Case ActionType
            Case "ChooseRaceList"
                Reason = "A Previously saved Race List was selected."
            Case "UpdateRace"
                Reason = "A Race was updated."
            Case "UpdateTBRace"
                Reason = "A TB race was updated."
            Case "NumTBRace"
                Reason = "Number of TB Races was updated."
            Case "RaceType"
                Reason = "The Race Type was updated."
            Case "NumRaces"
                Reason = "The Number of Races was Updated."
            Case "UseSpecifyInd"
                Reason = "Use Specify Individually was Updated."
            Case "SpecifyInd"
                Reason = "Specify Individually was Updated for 1 Session."
            Case "UseSwap"
                Reason = "Use Swap or Reverse was Updated."
            Case "Swap"
                Reason = "Swap was Selected."
            Case "Reverse"
                Reason = "Reverse was Selected."
            Case "SwapReverse"
                Reason = "Swap or Reverse was Updated for 1 Session."
            Case "AFinalOnly"
                Reason = "A-Final Only was Updated for 1 Race."
            Case "DeleteAll"
                Reason = "All Races where Deleted."
            Case Else
                ' The procedure stops here, so a misspelled action code gives only this message
                ' and no snapshot.
                MsgBox("Internal error in DumpSnapShotFormInfo. ActionType = " & ActionType)
                Exit Sub
        End Select

        '*** type of desired Snapshot Dump is independent of what is currrently selected on the form. ***
        TypeCode = ""
        ' Any other Comp.Type leaves TypeCode empty and tstr unassigned at this point. tstr is
        ' assigned again for each race cell written below.
        Select Case Comp.Type
            Case "Ind"
                TypeCode = "TypeI"
                tstr = "TPI_I"
            Case "Pair"
                TypeCode = "TypeP"
                tstr = "TPI_P"
            Case "Team"
                TypeCode = "TypeT"
                tstr = "TPI_T"
        End Select

        '### Print out the SnapShot data in a forematted way that is easy to compare to another printout for GOLD Compare. ###
        '###################################################################################################################
        NewTitle = NextFileName("SnapShotDump 2RaceForm TypeC", ActionType, 1)

        ' The writer is created before Try, so if opening the file throws, Finally does not run
        ' and there is nothing to dispose.
        FileWriter = New StreamWriter(NewTitle)
        Try
            '#################################################################################################################
            FileWriter.WriteLine("This file containes a snapshot of the Data currently Displayed on the Races Form.")
            FileWriter.WriteLine()

            '*** Reason Snapshot is being created. ***
            FileWriter.WriteLine("The User Action that triggered this dump was: " & Reason)
            FileWriter.WriteLine()

            '================================= Data ====================================================
            FileWriter.WriteLine("DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA")
            FileWriter.WriteLine()

            '*** Race List Name ***
            FileWriter.WriteLine("Currrently selected Race List = " & cbox_ChooseRaceList.Text)
            FileWriter.WriteLine()

            '*** Race Type ***
            If rbtn_RaceType_Int.Checked = True Then RaceTypeStr = "International"
            ' Each radio button is tested on its own, and the last checked one in this order sets
            ' the text. If none is checked, RaceTypeStr is Nothing, which VB concatenates as an
            ' empty string.
            If rbtn_RaceType_Dom.Checked = True Then RaceTypeStr = "Domestic"
            If rbtn_RaceType_Pony.Checked = True Then RaceTypeStr = "Pony Club"
            If rbtn_RaceType_Cust.Checked = True Then RaceTypeStr = "Custom"
            FileWriter.WriteLine("Type of Races = " & RaceTypeStr)
            FileWriter.WriteLine()

            '*** Num Races ***
            If cbox_NumRaceSes.Enabled = True Then FileWriter.WriteLine("Number of Races in the Sessions = " & cbox_NumRaceSes.Text)
            ' A count box that is disabled writes no line at all, so comparing two snapshots also
            ' shows which boxes were enabled.
            If cbox_NumRaceSemiFin.Enabled = True Then FileWriter.WriteLine("Number of Races in the Semi-Finals = " & cbox_NumRaceSemiFin.Text)
            If cbox_NumRaceFin.Enabled = True Then FileWriter.WriteLine("Number of Races in the Finals = " & cbox_NumRaceFin.Text)

            '*** Num Races Individualy (columns) ***
            If chbox_SpecifyIndividualy.Checked = True Then
                ' Each line has no column number, so only the order of the lines tells which
                ' column it belongs to.
                For m = 1 To Comp.LastFinal
                    FileWriter.WriteLine("Number of Races = " & cbox_NumRacesIndividualy(m).Text)
                Next
            End If
            FileWriter.WriteLine()

            '*** Races (columns) ***
            For k = 1 To Comp.MaxNumRaces
                ' Row k holds race k of every column, side by side, so the columns read down the
                ' page.
                Linestr = ""
                For m = 1 To Comp.LastFinal
                    ' Hidden boxes still take a 30-space cell, so each later column keeps its
                    ' position in the row.
                    If cbox_Race(m, k).Visible = True Then
                        ' Only columns from FirstFinal on carry the A-final checkbox. The four
                        ' spaces match the width of " (A)", so final columns line up whether or
                        ' not the box is checked.
                        If m >= Comp.FirstFinal Then
                            If chbox_AfinalOnly(m, k).Checked Then
                                AfinalStr = " (A)"
                            Else
                                AfinalStr = "    "
                            End If
                        Else
                            AfinalStr = ""
                        End If
                        ' Replaces the type word in the race text with the matching TPI tag.
                        ' Example: "Pair Flags" becomes "TPI_P Flags".
                        If Comp.Type = "Ind" Then tstr = Replace(cbox_Race(m, k).Text, "Ind", "TPI_I")
                        If Comp.Type = "Pair" Then tstr = Replace(cbox_Race(m, k).Text, "Pair", "TPI_P")
                        If Comp.Type = "Team" Then tstr = Replace(cbox_Race(m, k).Text, "Team", "TPI_T")
                        ' PadRight fills a cell up to 30 characters but never shortens it.
                        ' Example: "TPI_I Flag" plus " (A)" is 14 characters and gets 16 spaces. A
                        ' cell longer than 30 characters pushes every later cell in that row to
                        ' the right.
                        Linestr = Linestr & (tstr & AfinalStr).PadRight(30, " "c)
                    Else 'Blank box
                        Linestr = Linestr & "".PadRight(30, " "c)
                    End If
                Next
                FileWriter.WriteLine(Linestr)
            Next
            FileWriter.WriteLine()

            '*** Number of TB Races ***
            If rbtn_NumTBRaces0.Checked = True Then Linestr = "0 TBs"
            ' Linestr is reused here. If none of these radio buttons is checked, it still holds
            ' the last race row.
            If rbtn_NumTBRaces1.Checked = True Then Linestr = "1 TBs"
            If rbtn_NumTBRaces2.Checked = True Then Linestr = "2 TBs"
            If rbtn_NumTBRaces3.Checked = True Then Linestr = "3 TBs"
            FileWriter.WriteLine("Number of TB Races = " & Linestr)

            '*** TB Races ***
            Linestr = ""
            ' Worked example: after the first tie-break race, k = 2 pads the line to 30 characters
            ' and k = 3 pads it to 60. Each race therefore starts at the same column as the race
            ' cells above.
            For k = 1 To Comp.NumTBRaces
                ' Earlier tie-break races are padded to 30 characters, as in the race rows; the last
                ' is not, so one tie-break race gives the same line as before.
                Linestr = Linestr.PadRight(30 * (k - 1), " "c)
                If Comp.Type = "Ind" Then Linestr = Linestr & Replace(cbox_TieBreakRace(k).Text, "Ind", "TPI_I")
                If Comp.Type = "Pair" Then Linestr = Linestr & Replace(cbox_TieBreakRace(k).Text, "Pair", "TPI_P")
                If Comp.Type = "Team" Then Linestr = Linestr & Replace(cbox_TieBreakRace(k).Text, "Team", "TPI_T")
            Next
            ' With NumTBRaces = 0 the loop does not run, and this writes an empty line.
            FileWriter.WriteLine(Linestr)
            FileWriter.WriteLine()

            '*** Swap Races ***
            If chbox_UseSwapRacesInEvenHeats.Checked = True Then
                ' Anything other than rbtn_Swap being checked is reported as Reversed.
                If rbtn_Swap.Checked = True Then
                    FileWriter.WriteLine("Races are Swapped")
                Else
                    FileWriter.WriteLine("Races are Reversed")
                End If

                For k = 1 To Comp.LastFinal
                    ' The Boolean is turned into its text form, so each column prints True or
                    ' False.
                    FileWriter.WriteLine("Swap or Reversed used for this Session = " & chbox_SwapRacesInEvenHeats(k).Checked)
                Next
            End If
            FileWriter.WriteLine()

        Finally
            ' Dispose flushes and closes the file, even when a write above throws. An exception
            ' still propagates after this.
            If FileWriter IsNot Nothing Then CType(FileWriter, IDisposable).Dispose()
        End Try
        ' Reached only when every write succeeded, because an exception in the Try skips this
        ' call.
        CreateJSON()
    End Sub
    ''' <summary>
    ''' Writes one small text file per control into a fixed folder. Each file is named from the
    ''' BeforeAfter tag plus the control name, so calls with two different tags give paired files
    ''' that can be compared. The StreamWriter(path) constructor replaces any existing file with the
    ''' same name, so a repeated call with the same tag overwrites the earlier dump.
    ''' </summary>
    Private Sub DumpNewUserInputControlInfoRace(ByVal BeforeAfter As String)

        ' Runs only in automated test mode, and then only for the two test numbers checked below.
        If tpAutoTest = False Then Exit Sub

        'These tests are for OSS Mini and Big #
        If tpAutoTestNumber <> "912" And _
           tpAutoTestNumber <> "913" Then Exit Sub
        '*****************************************
        '*** Dump out these Form's Control info ***
        '*****************************************
        '*** Dump out: Command Buttons ***
        '###########################################################################################
        Dim CtrlName As String = "btn_DeleteAll"

        '*** Dump out: Non-Collection Controls ***
        '###########################################
        '**** Combo boxes *****
        CtrlName = "cbox_Race(1, 1)"
        ' Only the first race box of the first column is dumped here. The full grid of race boxes
        ' is written further down.
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            FileWriter.Write(CtrlName & ".Text = " & cbox_Race(1, 1).Text)
        End Using
        ''** radio buttons **
        '#####################
        CtrlName = "rbtn_RaceType_Int"
        ' Each radio button and checkbox gets its own file, holding "name = TRUE" or "name =
        ' FALSE". This keeps the format identical from control to control.
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            If rbtn_RaceType_Int.Checked Then
                FileWriter.Write(CtrlName & " = TRUE")
            Else
                FileWriter.Write(CtrlName & " = FALSE")
            End If
        End Using

        CtrlName = "rbtn_RaceType_Dom"
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            If rbtn_RaceType_Dom.Checked Then
                FileWriter.Write(CtrlName & " = TRUE")
            Else
                FileWriter.Write(CtrlName & " = FALSE")
            End If
        End Using

        CtrlName = "rbtn_RaceType_Pony"
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            If rbtn_RaceType_Pony.Checked Then
                FileWriter.Write(CtrlName & " = TRUE")
            Else
                FileWriter.Write(CtrlName & " = FALSE")
            End If
        End Using

        CtrlName = "rbtn_RaceType_Cust"
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            If rbtn_RaceType_Cust.Checked Then
                FileWriter.Write(CtrlName & " = TRUE")
            Else
                FileWriter.Write(CtrlName & " = FALSE")
            End If
        End Using

        ' The four tie-break count buttons are written separately, so the dumps show whether
        ' exactly one of them was checked.
        CtrlName = "rbtn_NumTBRaces0"
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            If rbtn_NumTBRaces0.Checked Then
                FileWriter.Write(CtrlName & " = TRUE")
            Else
                FileWriter.Write(CtrlName & " = FALSE")
            End If
        End Using

        CtrlName = "rbtn_NumTBRaces1"
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            If rbtn_NumTBRaces1.Checked Then
                FileWriter.Write(CtrlName & " = TRUE")
            Else
                FileWriter.Write(CtrlName & " = FALSE")
            End If
        End Using

        CtrlName = "rbtn_NumTBRaces2"
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            If rbtn_NumTBRaces2.Checked Then
                FileWriter.Write(CtrlName & " = TRUE")
            Else
                FileWriter.Write(CtrlName & " = FALSE")
            End If
        End Using

        CtrlName = "rbtn_NumTBRaces3"
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            If rbtn_NumTBRaces3.Checked Then
                FileWriter.Write(CtrlName & " = TRUE")
            Else
                FileWriter.Write(CtrlName & " = FALSE")
            End If
        End Using

        ' Swap settings are dumped whether or not this checkbox is checked, unlike the snapshot,
        ' which lists them only when it is checked.
        CtrlName = "chbox_UseSwapRacesInEvenHeats"
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            If chbox_UseSwapRacesInEvenHeats.Checked Then
                FileWriter.Write(CtrlName & " = TRUE")
            Else
                FileWriter.Write(CtrlName & " = FALSE")
            End If
        End Using

        CtrlName = "rbtn_ReverseOrder"
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            If rbtn_ReverseOrder.Checked Then
                FileWriter.Write(CtrlName & " = TRUE")
            Else
                FileWriter.Write(CtrlName & " = FALSE")
            End If
        End Using

        CtrlName = "rbtn_Swap"
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            If rbtn_Swap.Checked Then
                FileWriter.Write(CtrlName & " = TRUE")
            Else
                FileWriter.Write(CtrlName & " = FALSE")
            End If
        End Using

        '*****************************************
        '*** Dump out these Form's Control info ***
        '*****************************************
        '*** Dump out: Collection Controls ***
        '################################################################
        '** single dimension arrays ***
        '##################################################################

        CtrlName = "chbox_SwapRacesInEvenHeats"
        ' This loop is bounded by TotSessions, while the other array loops here use the Comp
        ' counts.
        For i = 1 To TotSessions
            ' The index is added with no separator. Example: column 3 gives
            ' "chbox_SwapRacesInEvenHeats3.txt".
            Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & CStr(i) & ".txt")
                If chbox_SwapRacesInEvenHeats(i).Checked Then
                    FileWriter.Write(CtrlName & CStr(i) & " = TRUE")
                Else
                    FileWriter.Write(CtrlName & CStr(i) & " = FALSE")
                End If
            End Using
        Next

        CtrlName = "chbox_AfinalOnly"
        ' Covers only the final columns, which follow the sessions and semi-finals. Example:
        ' NumSessions 3, NumSemiFinals 2 and NumFinals 2 give i = 6 to 7.
        For i = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For j = 1 To Comp.NumRaces(i)
                ' The column and the race are joined with a dash. Example: column 6, race 2 gives
                ' "chbox_AfinalOnly6-2.txt".
                Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & CStr(i) & "-" & CStr(j) & ".txt")
                    If chbox_AfinalOnly(i, j).Checked Then
                        FileWriter.Write(CtrlName & CStr(i) & "-" & CStr(j) & " = TRUE")
                    Else
                        FileWriter.Write(CtrlName & CStr(i) & "-" & CStr(j) & " = FALSE")
                    End If
                End Using
            Next
        Next

        '*****************************************
        '*** Dump backend OSS control data. ***
        '*****************************************

        '** Others.
        '############

        CtrlName = "cbox_NumRaceSes"
        ' Combo-box text is written exactly as shown, so an empty box gives a file ending in
        ' ".Text = ".
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            FileWriter.Write(CtrlName & ".Text = " & cbox_NumRaceSes.Text)
        End Using

        CtrlName = "cbox_NumRaceSemiFin"
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            FileWriter.Write(CtrlName & ".Text = " & cbox_NumRaceSemiFin.Text)
        End Using

        CtrlName = "cbox_NumRaceFin"
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            FileWriter.Write(CtrlName & ".Text = " & cbox_NumRaceFin.Text)
        End Using

        CtrlName = "cbox_ChooseRaceList"
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            FileWriter.Write(CtrlName & ".Text = " & cbox_ChooseRaceList.Text)
        End Using

        '** Two dimensional arrays **
        '############################################################
        CtrlName = "cbox_Race"

        ' Covers every column, meaning all sessions, semi-finals and finals, and only the races
        ' counted in NumRaces for each column.
        For i = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For j = 1 To Comp.NumRaces(i)
                ' An underscore replaces the comma of the array index in the file name. Example:
                ' column 6, race 2 gives "cbox_Race(6_2).txt".
                Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & "(" & CStr(i) & "_" & CStr(j) & ").txt")
                    FileWriter.Write(CtrlName & "(" & CStr(i) & "_" & CStr(j) & ").Text = " & cbox_Race(i, j).Text)
                End Using
            Next
        Next

        '** Using check box. **
        '########################
        CtrlName = "chbox_SpecifyIndividualy"
        ' The checkbox state is dumped even when it is unchecked, and the per-column counts below
        ' are dumped either way.
        Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & ".txt")
            If chbox_SpecifyIndividualy.Checked Then
                FileWriter.Write(CtrlName & " = TRUE")
            Else
                FileWriter.Write(CtrlName & " = FALSE")
            End If
        End Using

        '** One Dim arrays **
        '##########################################################
        CtrlName = "cbox_NumRacesIndividualy"
        ' Writes one file per column, with the column number in parentheses, for all sessions,
        ' semi-finals and finals.
        For i = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            Using FileWriter As New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & CtrlName & "(" & CStr(i) & ").txt")
                FileWriter.Write(CtrlName & "(" & CStr(i) & ").Text = " & cbox_NumRacesIndividualy(i).Text)
            End Using
        Next

    End Sub
End Class
