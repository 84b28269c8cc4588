' Handles the form's panel layout events and, in auto-test mode, writes dump files for an external
' test run. Clicks on the Ctrl button or panels, PageUp/PageDown and resizing all call
' ReConfigureFormPanels2 with "High", "Low" or "Auto". That method rebuilds the header, control
' and data panels through ReConfMainPanels2 and updates the Ctrl button tooltip. It then calls
' DumpControlCoordinates, so the coordinate file always reflects the layout just built. The
' routines share the global tpAutoTest, the competition object comp and the index 3 slots of
' sp_FormIsLoading, spFormPanelsResetCounter and sp_ActiveFormNum that this form checks.
Imports System.IO

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one line per visible entry text box: a rebuilt control name followed by the screen X
    ''' and Y of a point inside the box. Sections follow a fixed order: unit, riders, trainer,
    ''' horses, parents, grooms, arena party, assistant referees, additional info and national
    ''' flags. Each optional section is included only when its comp.Use flag is True.
    ''' </summary>
    Private Sub DumpControlCoordinates()

        ' Nothing is written outside auto-test mode, and nothing is written while the form is
        ' still loading, when control positions may not be final.
        If tpAutoTest = False Then Exit Sub
        If sp_FormIsLoading(3) = True Then Exit Sub

        Dim ControlList As New List(Of TextBox)
        Dim RTBControlList As New List(Of RichTextBox)
        Dim TBoxName As String = Nothing

        ' The StreamWriter constructor overwrites the file, so only the dump from the most recent
        ' layout change remains.
        Using sw As StreamWriter = New StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormTPI.txt")
            ' The empty Catch means any exception, such as a missing control or a name too short
            ' for Substring, ends the dump at that control. The Using block still closes the file,
            ' which then holds only the lines written so far.
            Try

                Dim j As Integer
                Dim CtrlCntrPos As System.Drawing.Point
                Dim X As Integer
                Dim Y As Integer
                Dim PaddedName As String
                Dim DumpLine As String

                ' A comp.Type other than the three listed skips the unit and rider sections, but
                ' the later sections are still written.
                Select Case comp.Type
                    Case "Ind"

                        ControlList.Clear()
                        ControlList.Add(tbox2_UnitName)
                        ControlList.Add(tbox2_UnitColor)
                        ControlList.Add(tbox2_UnitClub)
                        ' An individual entry has one rider, so only index 1 of the rider arrays
                        ' is listed.
                        ControlList.Add(tbox2_RiderLicence(1))
                        ControlList.Add(tbox2_RiderAge(1))
                        ControlList.Add(tbox2_UnitPhone)
                        ControlList.Add(tbox2_UnitEmail)
                        ControlList.Add(tbox2_RiderHeight(1))
                        ControlList.Add(tbox2_RiderWeight(1))

                        ' Each box is measured at a point 10 pixels in from its left edge, halfway
                        ' down. The name written is "tbox_" plus the control name with its last
                        ' two characters dropped; a control named "Abc12" is written as
                        ' "tbox_Abc".
                        For Each ctl As TextBox In ControlList
                            ' Height / 2 gives a Double that is rounded to Integer with banker's
                            ' rounding. A height of 21 gives 10.5, which rounds to 10; a height of
                            ' 23 gives 11.5, which rounds to 12.
                            CtrlCntrPos = New Point(10, ctl.Height / 2)
                            X = ctl.PointToScreen(CtrlCntrPos).X
                            Y = ctl.PointToScreen(CtrlCntrPos).Y
                            '------------------------------ write dump records
                            TBoxName = "tbox_" & ctl.Name.Substring(0, ctl.Name.Length - 2)
                            ' The record is fixed-width: the name fills columns 1 to 70, X fills
                            ' 71 to 80 and Y starts at column 81. Left(..., 70) cuts off any name
                            ' longer than 70 characters.
                            PaddedName = TBoxName.PadRight(70, " ")
                            ' Example: name "tbox_Abc" and X = 345 give 70 characters of padded
                            ' name plus "345" and seven spaces, 80 characters in all.
                            DumpLine = Microsoft.VisualBasic.Left(PaddedName, 70) & CStr(X).PadRight(10, " ")
                            ' Left(DumpLine, 80) keeps Y starting at column 81 even if the X text
                            ' were longer than 10 characters.
                            DumpLine = Microsoft.VisualBasic.Left(DumpLine, 80) & CStr(Y)
                            sw.WriteLine(DumpLine)
                        Next

                    ' Pair and Team entries dump the unit fields first and then a group of rider
                    ' fields per rider.
                    Case "Pair", "Team"
                        ControlList.Clear()
                        ControlList.Add(tbox2_UnitName)
                        ControlList.Add(tbox2_UnitColor)
                        ControlList.Add(tbox2_UnitClub)
                        ControlList.Add(tbox2_UnitPhone)
                        ControlList.Add(tbox2_UnitEmail)

                        For Each ctl As TextBox In ControlList
                            CtrlCntrPos = New Point(10, ctl.Height / 2)
                            X = ctl.PointToScreen(CtrlCntrPos).X
                            Y = ctl.PointToScreen(CtrlCntrPos).Y
                            '------------------------------ write dump records
                            TBoxName = "tbox_" & ctl.Name.Substring(0, ctl.Name.Length - 2)
                            PaddedName = TBoxName.PadRight(70, " ")
                            DumpLine = Microsoft.VisualBasic.Left(PaddedName, 70) & CStr(X).PadRight(10, " ")
                            DumpLine = Microsoft.VisualBasic.Left(DumpLine, 80) & CStr(Y)
                            sw.WriteLine(DumpLine)
                        Next

                        ControlList.Clear()
                        ' The list is grouped by rider: all eight fields of rider 1, then all
                        ' eight of rider 2, and so on up to comp.NumRidersInUnit. If that count is
                        ' zero, no rider lines are written.
                        For j = 1 To comp.NumRidersInUnit
                            ControlList.Add(tbox2_RiderName(j))
                            ControlList.Add(tbox2_RiderClub(j))
                            ControlList.Add(tbox2_RiderLicence(j))
                            ControlList.Add(tbox2_RiderAge(j))
                            ControlList.Add(tbox2_RiderPhone(j))
                            ControlList.Add(tbox2_RiderEmail(j))
                            ControlList.Add(tbox2_RiderHeight(j))
                            ControlList.Add(tbox2_RiderWeight(j))
                        Next

                        ' Names here become "tbox_" plus the control name with "." replaced by "("
                        ' and a ")" appended, so "Xyz.2" is written as "tbox_Xyz(2)". A name
                        ' without a dot just gets ")" added.
                        For Each ctl As TextBox In ControlList
                            CtrlCntrPos = New Point(10, ctl.Height / 2)
                            X = ctl.PointToScreen(CtrlCntrPos).X
                            Y = ctl.PointToScreen(CtrlCntrPos).Y
                            '------------------------------ write dump records
                            TBoxName = "tbox_" & ctl.Name.Replace(".", "(") & ")"
                            PaddedName = TBoxName.PadRight(70, " ")
                            DumpLine = Microsoft.VisualBasic.Left(PaddedName, 70) & CStr(X).PadRight(10, " ")
                            DumpLine = Microsoft.VisualBasic.Left(DumpLine, 80) & CStr(Y)
                            sw.WriteLine(DumpLine)
                        Next

                End Select

                '------------------------------------------------------- Public TrainerPanel
                If comp.UseF3TrainerPanel = True Then

                    ' The trainer boxes are single controls, so they use the
                    ' drop-last-two-characters naming.
                    ControlList.Clear()
                    ControlList.Add(tbox2_TrainerName)
                    ControlList.Add(tbox2_TrainerClub)
                    ControlList.Add(tbox2_TrainerLicence)
                    ControlList.Add(tbox2_TrainerAge)
                    ControlList.Add(tbox2_TrainerPhone)
                    ControlList.Add(tbox2_TrainerEmail)

                    For Each ctl As TextBox In ControlList
                        CtrlCntrPos = New Point(10, ctl.Height / 2)
                        X = ctl.PointToScreen(CtrlCntrPos).X
                        Y = ctl.PointToScreen(CtrlCntrPos).Y
                        '------------------------------ write dump records
                        TBoxName = "tbox_" & ctl.Name.Substring(0, ctl.Name.Length - 2)
                        PaddedName = TBoxName.PadRight(70, " ")
                        DumpLine = Microsoft.VisualBasic.Left(PaddedName, 70) & CStr(X).PadRight(10, " ")
                        DumpLine = Microsoft.VisualBasic.Left(DumpLine, 80) & CStr(Y)
                        sw.WriteLine(DumpLine)
                    Next

                End If

                '------------------------------------------- HORSES
                ControlList.Clear()
                ' Horse fields are always dumped, one group of six per rider, whatever the
                ' competition type.
                For j = 1 To comp.NumRidersInUnit
                    ControlList.Add(tbox2_PonyName(j))
                    ControlList.Add(tbox2_PonyLicence(j))
                    ControlList.Add(tbox2_PonyAge(j))
                    ControlList.Add(tbox2_PonyHeight(j))
                    ControlList.Add(tbox2_PonySex(j))
                    ControlList.Add(tbox2_PonyOwner(j))
                Next

                For Each ctl As TextBox In ControlList
                    CtrlCntrPos = New Point(10, ctl.Height / 2)
                    X = ctl.PointToScreen(CtrlCntrPos).X
                    Y = ctl.PointToScreen(CtrlCntrPos).Y
                    '------------------------------ write dump records
                    TBoxName = "tbox_" & ctl.Name.Replace(".", "(") & ")"
                    PaddedName = TBoxName.PadRight(70, " ")
                    DumpLine = Microsoft.VisualBasic.Left(PaddedName, 70) & CStr(X).PadRight(10, " ")
                    DumpLine = Microsoft.VisualBasic.Left(DumpLine, 80) & CStr(Y)
                    sw.WriteLine(DumpLine)
                Next

                '----------------------- Parents
                If comp.UseF3ParentPanel = True Then

                    ControlList.Clear()
                    ' Parent fields are dumped per rider, three boxes each, only when the parent
                    ' panel is in use.
                    For j = 1 To comp.NumRidersInUnit
                        ControlList.Add(tbox2_ParentName(j))
                        ControlList.Add(tbox2_ParentPhone(j))
                        ControlList.Add(tbox2_ParentEmail(j))
                    Next

                    For Each ctl As TextBox In ControlList
                        CtrlCntrPos = New Point(10, ctl.Height / 2)
                        X = ctl.PointToScreen(CtrlCntrPos).X
                        Y = ctl.PointToScreen(CtrlCntrPos).Y
                        '------------------------------ write dump records
                        TBoxName = "tbox_" & ctl.Name.Replace(".", "(") & ")"
                        PaddedName = TBoxName.PadRight(70, " ")
                        DumpLine = Microsoft.VisualBasic.Left(PaddedName, 70) & CStr(X).PadRight(10, " ")
                        DumpLine = Microsoft.VisualBasic.Left(DumpLine, 80) & CStr(Y)
                        sw.WriteLine(DumpLine)
                    Next

                End If

                '----------------------- Grooms
                If comp.UseGroom = True Then

                    ControlList.Clear()
                    ' Groom fields follow the same per-rider pattern as parents, gated by
                    ' comp.UseGroom.
                    For j = 1 To comp.NumRidersInUnit
                        ControlList.Add(tbox2_GroomName(j))
                        ControlList.Add(tbox2_GroomPhone(j))
                        ControlList.Add(tbox2_GroomEmail(j))
                    Next

                    For Each ctl As TextBox In ControlList
                        CtrlCntrPos = New Point(10, ctl.Height / 2)
                        X = ctl.PointToScreen(CtrlCntrPos).X
                        Y = ctl.PointToScreen(CtrlCntrPos).Y
                        '------------------------------ write dump records
                        TBoxName = "tbox_" & ctl.Name.Replace(".", "(") & ")"
                        PaddedName = TBoxName.PadRight(70, " ")
                        DumpLine = Microsoft.VisualBasic.Left(PaddedName, 70) & CStr(X).PadRight(10, " ")
                        DumpLine = Microsoft.VisualBasic.Left(DumpLine, 80) & CStr(Y)
                        sw.WriteLine(DumpLine)
                    Next

                End If

                '---------------------------------------------------- ARENA PARTY
                If comp.UseArenaParty = True Then

                    ControlList.Clear()
                    ' The arena party section always has exactly two entries, regardless of
                    ' NumRidersInUnit.
                    For j = 1 To 2
                        ControlList.Add(tbox2_ArenaPartyName(j))
                        ControlList.Add(tbox2_ArenaPartyClub(j))
                    Next

                    For Each ctl As TextBox In ControlList
                        CtrlCntrPos = New Point(10, ctl.Height / 2)
                        X = ctl.PointToScreen(CtrlCntrPos).X
                        Y = ctl.PointToScreen(CtrlCntrPos).Y
                        '------------------------------ write dump records
                        TBoxName = "tbox_" & ctl.Name.Replace(".", "(") & ")"
                        PaddedName = TBoxName.PadRight(70, " ")
                        DumpLine = Microsoft.VisualBasic.Left(PaddedName, 70) & CStr(X).PadRight(10, " ")
                        DumpLine = Microsoft.VisualBasic.Left(DumpLine, 80) & CStr(Y)
                        sw.WriteLine(DumpLine)
                    Next

                End If

                '------------------------------------------------------------ ASSREFS
                If comp.UseAssRef = True Then

                    ControlList.Clear()
                    ' Assistant referees are likewise fixed at two entries with four fields each.
                    For j = 1 To 2
                        ControlList.Add(tbox2_AssRefName(j))
                        ControlList.Add(tbox2_AssRefClub(j))
                        ControlList.Add(tbox2_AssRefLevel(j))
                        ControlList.Add(tbox2_AssRefAge(j))
                    Next

                    For Each ctl As TextBox In ControlList
                        CtrlCntrPos = New Point(10, ctl.Height / 2)
                        X = ctl.PointToScreen(CtrlCntrPos).X
                        Y = ctl.PointToScreen(CtrlCntrPos).Y
                        '------------------------------ write dump records
                        TBoxName = "tbox_" & ctl.Name.Replace(".", "(") & ")"
                        PaddedName = TBoxName.PadRight(70, " ")
                        DumpLine = Microsoft.VisualBasic.Left(PaddedName, 70) & CStr(X).PadRight(10, " ")
                        DumpLine = Microsoft.VisualBasic.Left(DumpLine, 80) & CStr(Y)
                        sw.WriteLine(DumpLine)
                    Next

                End If

                '-------------------------------------------------------- ADDINFO
                If comp.UseAddInfo = True Then

                    ControlList.Clear()
                    ' A single box, so the list holds one control and the drop-last-two-characters
                    ' naming applies.
                    ControlList.Add(tbox2_AddInfo)

                    For Each ctl As TextBox In ControlList
                        CtrlCntrPos = New Point(10, ctl.Height / 2)
                        X = ctl.PointToScreen(CtrlCntrPos).X
                        Y = ctl.PointToScreen(CtrlCntrPos).Y
                        '------------------------------ write dump records
                        TBoxName = "tbox_" & ctl.Name.Substring(0, ctl.Name.Length - 2)
                        PaddedName = TBoxName.PadRight(70, " ")
                        DumpLine = Microsoft.VisualBasic.Left(PaddedName, 70) & CStr(X).PadRight(10, " ")
                        DumpLine = Microsoft.VisualBasic.Left(DumpLine, 80) & CStr(Y)
                        sw.WriteLine(DumpLine)
                    Next

                End If

                '---------------------------------------------------------- NATIONAL FLAGS
                If comp.UseNationalFlags = True Then

                    ControlList.Clear()
                    ' Flag 1 is always listed, and flag 2 is added only for "Pair". A "Team" or
                    ' "Ind" entry dumps one flag box.
                    ControlList.Add(tbox2_NationalFlag(1))
                    If comp.Type = "Pair" Then
                        ControlList.Add(tbox2_NationalFlag(2))
                    End If

                    For Each ctl As TextBox In ControlList
                        CtrlCntrPos = New Point(10, ctl.Height / 2)
                        X = ctl.PointToScreen(CtrlCntrPos).X
                        Y = ctl.PointToScreen(CtrlCntrPos).Y
                        '------------------------------ write dump records
                        TBoxName = "tbox_" & ctl.Name.Replace(".", "(") & ")"
                        PaddedName = TBoxName.PadRight(70, " ")
                        DumpLine = Microsoft.VisualBasic.Left(PaddedName, 70) & CStr(X).PadRight(10, " ")
                        DumpLine = Microsoft.VisualBasic.Left(DumpLine, 80) & CStr(Y)
                        sw.WriteLine(DumpLine)
                    Next

                End If

            Catch ex As Exception
            End Try

        End Using

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub DumpNewUserInputControlInfoTPI(ByVal BeforeAfter As String)

        ' Runs only in auto-test mode and only for test numbers "912" and "913". These are
        ' compared as strings.
        If tpAutoTest = False Then Exit Sub
        If tpAutoTestNumber <> "912" And tpAutoTestNumber <> "913" Then Exit Sub

        Dim FName As String = Nothing

        FName = "btn_AddNewUnit"
        ' Three files are written, one per button name, each named BeforeAfter, a space, the
        ' button name and ".txt". For example, a BeforeAfter of "Before" gives "Before
        ' btn_AddNewUnit.txt". Each file is overwritten on every call.
        Using sw As StreamWriter = New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & FName & ".txt")
            ' Write adds no line break, so each file holds at most one line. For Ind it is the
            ' first rider's name; for Pair or Team it is the unit name. Any other type leaves the
            ' file empty.
            If comp.Type = "Ind" Then
                ' The Nothing check avoids reading Text from a box that has not been created.
                If tbox2_RiderName(1) IsNot Nothing Then
                    sw.Write("tbox_Person.Text = " & tbox2_RiderName(1).Text)
                End If
            End If
            If comp.Type = "Pair" Or comp.Type = "Team" Then
                If tbox2_UnitName IsNot Nothing Then
                    sw.Write("tbox_Unit.Text = " & tbox2_UnitName.Text)
                End If
            End If
        End Using

        ' Same content as the first file, under the delete-displayed button name.
        FName = "btn_DeleteDisplayedTPI"
        Using sw As StreamWriter = New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & FName & ".txt")
            If comp.Type = "Ind" Then
                If tbox2_RiderName(1) IsNot Nothing Then
                    sw.Write("tbox_Person.Text = " & tbox2_RiderName(1).Text)
                End If
            End If
            If comp.Type = "Pair" Or comp.Type = "Team" Then
                If tbox2_UnitName IsNot Nothing Then
                    sw.Write("tbox_Unit.Text = " & tbox2_UnitName.Text)
                End If
            End If
        End Using

        ' Same content again, under the delete-all button name.
        FName = "btn_DeleteAll"
        Using sw As StreamWriter = New StreamWriter("D:\AutoTestTemp\UIT\" & BeforeAfter & " " & FName & ".txt")
            If comp.Type = "Ind" Then
                If tbox2_RiderName(1) IsNot Nothing Then
                    sw.Write("tbox_Person.Text = " & tbox2_RiderName(1).Text)
                End If
            End If
            If comp.Type = "Pair" Or comp.Type = "Team" Then
                If tbox2_UnitName IsNot Nothing Then
                    sw.Write("tbox_Unit.Text = " & tbox2_UnitName.Text)
                End If
            End If
        End Using

    End Sub


    ''' <summary>
    ''' Writes a single dump line for the unit name box to the same file DumpControlCoordinates
    ''' uses, measured at 90% of the box width and half its height.
    ''' </summary>
    Private Sub DumpControlCoordinates_OLD1()

        '---------------------------------------------- OLD New Move above Saved 2018-03-15

        '---------------------------------------------- Below Version causes subtle errors in AutoTest
        '---------------------------------------------- Original Version

        If tpAutoTest = False Then Exit Sub

        Dim X As Integer
        Dim Y As Integer

        Using sw As StreamWriter = New StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormTPI.txt")
            Try
                Dim CtrlCntrPos As System.Drawing.Point
                Dim PaddedName As String
                Dim DumpLine As String

                Select Case comp.Type
                    Case "Ind", "Pair", "Team"

                        '----------------------------------------------------------- WRITE UNIT DATA INFO 
                        CtrlCntrPos = New Point((tbox2_UnitName.Width / 100) * 90, tbox2_UnitName.Height / 2)
                        ' Example: a width of 250 gives 250 / 100 * 90 = 225 pixels from the left
                        ' edge.
                        X = tbox2_UnitName.PointToScreen(CtrlCntrPos).X
                        Y = tbox2_UnitName.PointToScreen(CtrlCntrPos).Y

                End Select

                ' If comp.Type matched none of the cases, X and Y keep their default 0 and the
                ' line is still written with "0" for both.
                PaddedName = "tbox_Unit".PadRight(70, " ")
                DumpLine = Microsoft.VisualBasic.Left(PaddedName, 70) & CStr(X).PadRight(10, " ")
                DumpLine = Microsoft.VisualBasic.Left(DumpLine, 80) & CStr(Y)
                sw.WriteLine(DumpLine)

            Catch ex As Exception
            End Try

        End Using
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub DumpSnapShotFormInfoOLD(ByVal ActionType As String)

    End Sub

    ''' <summary>
    ''' Runs a save-confirmation sequence: it picks a dialog or skips one, releases open forms
    ''' depending on the answer, then calls WriteCompFile in every case. Only the Yes, OK and Cancel
    ''' answers are accepted; any other answer raises a message in auto-test mode.
    ''' </summary>
    Private Sub UserInputProcessTemplate()
        Dim FormHasSavableData As Boolean = False
        Dim ValidUserInputDetected As Boolean
        Dim UpdateMade As Boolean
        Dim NewUpdateMade As Boolean
        Dim ValidUpdateRequestDetected As Boolean
        Dim UpdateIsValid As Boolean
        Dim FormCanSafelyClose As Boolean
        Dim UserResponce As DialogResult
        '----------------------------------------------------- SET flags to False
        ValidUserInputDetected = False
        UpdateMade = False
        NewUpdateMade = False
        ValidUpdateRequestDetected = False
        UpdateIsValid = False
        FormCanSafelyClose = False
        '----------------------------------------------------- CHECK if SAVE REQUIRED
        '----------------------------------------------------- (only 1 Save Confirm Dialog is allowed per form)
        If comp.FormIsSaved(5) = True Then
            ' The save path is taken only when comp.FormIsSaved(5) is True. In that case both
            ' FormHasSavableData and FormCanSafelyClose are set.
            FormHasSavableData = True
            FormCanSafelyClose = True
        End If
        '----------------------------------------------------- CONFIRM New Entry is OK
        '----------------------------------------------------- ask for Save Permission from User
        '----------------------------------------------------- EACH ROUTINE CAN SET ONLY ONE VAR
        '----------------------------------------------------- TRUE: ValidUserInputDetected, ValidUpdateRequestDetected
        '---------------------------------------------------------------------------------------- UpdateIsValid, UpdateIsDeclined
        '----------------------------------------------------- THE OTHER VARS MUST BE SET FALSE
        If FormHasSavableData = True Then
            '----- NOTE don't release the forms until the replace procedure has ben run
            '--------------------------- for ProcessMode 1a or 2b is pending thsi moment and the title has xxx changed then.
            Dim S As New frm_SaveConfirm1b(1, 3, 1)
            ' ShowDialog blocks until the dialog closes, and Dispose releases the dialog because a
            ' form shown modally is not disposed on close.
            UserResponce = S.ShowDialog
            S.Dispose()
        ElseIf spDisSaveMsg1 = True Then
            ' Once the user has asked not to see this message again, OK is assumed without showing
            ' a dialog. FormHasSavableData is False on this path, so neither release call below
            ' runs.
            UserResponce = Windows.Forms.DialogResult.OK
        Else
            ' The one-element array is passed to the dialog by reference, so a value the dialog
            ' sets in cb(0) is visible here after it closes.
            Dim cb(0 To 0) As Boolean
            Dim S As New frm_SaveConfirm2(Name, "N/A", "<text>", cb)
            UserResponce = S.ShowDialog
            S.Dispose()
            ' A True checkbox result makes later calls take the spDisSaveMsg1 branch and skip this
            ' dialog.
            If cb(0) = True Then spDisSaveMsg1 = True
        End If
        ' Both Yes and OK release open forms through ReleaseOpenForms1, but only when there was
        ' savable data.
        If (UserResponce = Windows.Forms.DialogResult.Yes Or UserResponce = Windows.Forms.DialogResult.OK) And FormHasSavableData = True Then
            ReleaseOpenForms1(Name, 1, False, False, True, True, True, True)
        End If
        ' OK additionally runs ReleaseOpenForms2, passing the UpdateMade and NewUpdateMade flags,
        ' which are False at this point.
        If UserResponce = Windows.Forms.DialogResult.OK And FormHasSavableData = True Then
            ReleaseOpenForms2(Name, 1, False, False, True, True, UpdateMade, NewUpdateMade)
        End If
        '----------------------------------------------------- SAVE current data including
        '----------------------------------------------------- any changes not saved because of InputError
        If UserResponce = Windows.Forms.DialogResult.Yes Then
            '--- NOTE ---- IS IT Needed to add automatic update of riders names in ----- 
            '--------------1---------------draw. i.e. run the replace procedure if ProcessMode 1 or 2
            '-------------------------------more testing is needed
        End If
        '--------------------------------------------- WRITE COMP FILE TO RECORD SAVE DONE
        WriteCompFile(sp_CompFileName)
        '----------------------------------------------------- START PROCESSING IF USER SAID NO
        If UserResponce = Windows.Forms.DialogResult.Cancel Then
            '--- if comming from saveonclose then that should now close 
        End If
        ' Any answer other than Yes, OK or Cancel, such as No or None, is reported only in
        ' auto-test mode. Outside auto-test the method simply ends.
        If UserResponce <> Windows.Forms.DialogResult.Yes And UserResponce <> Windows.Forms.DialogResult.OK And UserResponce <> Windows.Forms.DialogResult.Cancel Then
            If tpAutoTest = True Then
                MsgBox("Internal Error! Invalid UserResponce = " & CStr(UserResponce))
            End If
        End If
    End Sub

    '------------------------------------------------------------ OLD ROUTINES
    Private Sub MsgUpdateDeclined()
        ' Shows a fixed information box telling the user no update was made.
        Dim strHead As String
        Dim strPartSame As String
        strHead = "Update declined"
        strPartSame = "No update was made." & vbCrLf & vbCrLf
        MessageBox.Show(strPartSame, strHead, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Warns that the update would push heats past 8 lines, which blocks bringing it forward and
    ''' deletes the draw if saved. It only informs the user and returns nothing.
    ''' </summary>
    Private Sub MsgAllHeatsAreFull()
        Dim strHead As String
        Dim strPart1 As String
        Dim strPart2 As String
        Dim strPart3 As String
        strHead = "All Heats have 8 Lines"
        strPart1 = "If you add this/these participant(s) then one or more heats in the draw will have more than 8 lines." & vbCrLf & vbCrLf
        strPart2 = "You will not be able to Bring this update Forward to the Draw." & vbCrLf & vbCrLf
        strPart3 = "The Draw will be deleted if you proceed with this update and then save it."
        MessageBox.Show(strPart1 & strPart2 & strPart3, strHead, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Tells the user that earlier unsaved updates must be saved or discarded before making more.
    ''' </summary>
    Private Sub MsgPreviousChangesMustBeSaved()
        Dim strHead As String
        Dim strPart1 As String
        Dim strPart2 As String
        strHead = "Previous Changes must be Saved"
        strPart1 = "You must save the previous updates before continuing with more updates." & vbCrLf & vbCrLf
        strPart2 = "If you do not intend to keep the previous updates that are not saved then you can discard them by closing this screen and select No when asked if you want to save. When the screen is reopened the unsaved updates will no longer be available."
        MessageBox.Show(strPart1 & strPart2, strHead, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Confirms the updates and advises saving before moving on.
    ''' </summary>
    Private Sub MsgUpdateConfirmed()
        Dim strHead As String
        Dim strPart1 As String
        Dim strPart2 As String
        Dim strPart3 As String
        strHead = "Update confirmed"
        strPart1 = "The updates have been confirmed." & vbCrLf & vbCrLf & vbCrLf
        strPart2 = "It is recommended to save these updates before you make any other updates or move to another screen or competition." & vbCrLf & vbCrLf
        strPart3 = "When you later close this screen the updates must be saved unless you choose to close without saving."
        MessageBox.Show(strPart1 & strPart2 & strPart3, strHead, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ReConfigureFormPanels(ByVal FirstTime As Boolean, ByVal FormDataStart As String)
        MsgBox("Do Not Use 2!")
    End Sub

    ''' <summary>
    ''' Central layout routine for this form. NewFormDataStart is "High", "Low" or "Auto" and is
    ''' passed on to ReConfMainPanels2 with this form's three panels.
    ''' </summary>
    Private Sub ReConfigureFormPanels2(ByVal FirstTime As Boolean, ByVal NewFormDataStart As String)
        ' In auto-test mode, slot 3 of spFormPanelsResetCounter counts how many times this form's
        ' panels were rebuilt.
        If tpAutoTest = True Then spFormPanelsResetCounter(3) = spFormPanelsResetCounter(3) + 1
        ReConfMainPanels2("frm_TPI", FirstTime, NewFormDataStart, Me, pnl_FormHeader, pnl_FormCtrl, pnl_FormData)

        '----------------------------------------------- THIS IS OK
        If NewFormDataStart = "High" Then
            ' "High" and "Low" each set their own tooltip text on the Ctrl button. "Auto", used on
            ' resize, leaves the tooltip as it was.
            ttip_CtrlButton.SetToolTip(btn_Ctrl, ShowControlsMsgHigh())
        ElseIf NewFormDataStart = "Low" Then
            ttip_CtrlButton.SetToolTip(btn_Ctrl, ShowControlsMsgLow())
        End If
        ' The coordinate dump runs after the panels are rebuilt, so the positions written match
        ' the new layout.
        DumpControlCoordinates()
        ' Focus goes back to the button of the currently displayed entry. An index of 0 means none
        ' is displayed, and focus is left alone.
        If lcCurrentlyDisplayedTPI > 0 Then btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
    End Sub


    '-------------------------------------------------------------------------------------------
    Private Sub frm_TPI_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged

        ' Resizes are ignored while the competition is closing, while panel rebuilds are
        ' suppressed, while the form is loading, or when form 3 is not the active form.
        If sp_CompIsClosing = True Then Exit Sub
        If spSuppressRebuildOfPanels = True Then Exit Sub
        If sp_FormIsLoading(3) = True Then Exit Sub
        If sp_ActiveFormNum <> 3 Then Exit Sub

        ' The panels are rebuilt first, and the buttons and info panel are then repositioned
        ' within the new layout.
        ReConfigureFormPanels2(False, "Auto")
        RePos_FormDataButtonsPanel()
        RePos_FormDataInfoPanel()

    End Sub

    Private Sub btn_Ctrl_Click(sender As Object, e As System.EventArgs) Handles btn_Ctrl.Click
        '--- When BTNCtrl is clicked the form must swap the Header/Control Panals and the Datapanel
        '--- The Routine moves the control without resiing it.
        '--- It also updates the text on the button and the associated tooltip

        If pnl_FormData.Location.Y > pnl_FormCtrl.Location.Y Then

            ' A data panel lower on screen than the control panel is moved "High"; otherwise it is
            ' moved "Low". Each click therefore toggles between the two.
            ReConfigureFormPanels2(False, "High")

        ElseIf pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then

            ReConfigureFormPanels2(False, "Low")

        Else

            MsgBox("Internal Error in btn_Ctrl_Click")

        End If

        '-------------------------DO NOT FORGET -------------- NEED TO REPOSITION ALL CONTROLS IF 2 PANELS ARE USED TO THE REMANING SPACE (EG Buttons on Rider Form)
        RePos_FormDataButtonsPanel()
        RePos_FormDataInfoPanel()
        ' Refresh forces an immediate repaint of the info panel after it has been moved.
        pnl_FormDataInfo.Refresh()
    End Sub

    ''' <summary>
    ''' Clicking the header always moves the data panel "Low", unlike the Ctrl button, which
    ''' toggles.
    ''' </summary>
    Private Sub pnl_FormHeader_Click(sender As Object, e As System.EventArgs) Handles pnl_FormHeader.Click
        '---extra------------------------------------------------------------------
        ReConfigureFormPanels2(False, "Low")
        RePos_FormDataButtonsPanel()
        RePos_FormDataInfoPanel()
        pnl_FormDataInfo.Refresh()
    End Sub
    ''' <summary>
    ''' Clicking the data info panel always moves the data panel "High".
    ''' </summary>
    Private Sub pnl_FormDataInfo_Click(sender As Object, e As System.EventArgs) Handles pnl_FormDataInfo.Click
        '---extra------------------------------------------------------------------
        ReConfigureFormPanels2(False, "High")
        RePos_FormDataButtonsPanel()
        RePos_FormDataInfoPanel()
        pnl_FormDataInfo.Refresh()
    End Sub

    ''' <summary>
    ''' Clicking the data panel also moves it "High", the same as the info panel click.
    ''' </summary>
    Private Sub pnl_FormData_Click(sender As Object, e As System.EventArgs) Handles pnl_FormData.Click
        '---extra------------------------------------------------------------------
        ReConfigureFormPanels2(False, "High")
        RePos_FormDataButtonsPanel()
        RePos_FormDataInfoPanel()
        pnl_FormDataInfo.Refresh()
    End Sub

    ''' <summary>
    ''' PageDown moves the data panel "Low" and PageUp moves it "High". SuppressKeyPress stops the
    ''' key from also reaching the focused control. Unlike the click handlers, only the info panel
    ''' is repositioned here.
    ''' </summary>
    Private Sub Me_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.PageDown Then
            e.SuppressKeyPress = True
            ReConfigureFormPanels2(False, "Low")
            RePos_FormDataInfoPanel()
            pnl_FormDataInfo.Refresh()
        End If
        If e.KeyCode = Keys.PageUp Then
            e.SuppressKeyPress = True
            ReConfigureFormPanels2(False, "High")
            RePos_FormDataInfoPanel()
            pnl_FormDataInfo.Refresh()
        End If

        If tpAutoTest = True Then
            ' Ctrl+PageDown also matches the plain PageDown test above, so the panels go "Low"
            ' first and focus then moves to the unit name box. e.Modifiers must be exactly
            ' Control, so Ctrl+Shift+PageDown does not match.
            If (e.KeyCode And Keys.KeyCode) = Keys.PageDown Then
                If e.Modifiers = Keys.Control Then
                    e.SuppressKeyPress = True
                    Select Case comp.Type
                        Case "Ind", "Pair", "Team"
                            tbox2_UnitName.Focus()
                    End Select
                End If
            End If
        End If
    End Sub

End Class
