' Helper routines for one competition's bookkeeping and its child forms: building time-stamped
' competition IDs, splitting saved competition file names, counting saved files, tracking which
' forms hold saved or mandatory data, and closing and disposing the form windows. Window state
' lives in the Frm array (slot 1 for the close routines), and per-form flags live in
' Comp.FormIsSaved and Comp.FormHasMandentoryData. ReleaseOpenForms1 releases the windows and
' ReleaseOpenForms2 wipes their data; both end by refreshing the main menu through
' F0.UpdateMainMenuItems9 so it reflects the new state. The logging routines write fixed-column
' trace lines to LogFileForms, which must already be open before any of them is called.
Imports System.IO

Module M4x

    ''' <summary>
    ''' Builds "Comp" followed by year, month, day, hour, minute, second and milliseconds. The
    ''' fields are padded through PrefixInteger to widths 2 and 3 with '0', so if it left-pads to
    ''' that width the 17 digits are fixed-length and IDs sort by creation time as text. Two calls
    ''' in the same millisecond give the same ID.
    ''' </summary>
    Public Function CreateCompID() As String
        ' Now is read once so every field comes from the same instant; separate Now calls could
        ' straddle a rollover and mix a minute from before it with seconds from after.
        Dim tpDT As Date = Now
        CreateCompID = "Comp" & Year(tpDT) & PrefixInteger(Month(tpDT), 2, "0"c) _
                                    & PrefixInteger(DateAndTime.Day(tpDT), 2, "0"c) _
                                    & PrefixInteger(Hour(tpDT), 2, "0"c) _
                                    & PrefixInteger(Minute(tpDT), 2, "0"c) _
                                    & PrefixInteger(Second(tpDT), 2, "0"c) _
                                    & PrefixInteger(tpDT.Millisecond, 3, "0"c)
    End Function

    ''' <summary>
    ''' Expects a name shaped "&lt;id&gt;_&lt;name&gt;_&lt;place&gt;_&lt;date&gt;.&lt;ext&gt;" and
    ''' returns the middle parts through the ByRef arguments. Trace: "A_Cup_Hall_D1.txt" drops "A_",
    ''' gives CompName "Cup" and CompPlace "Hall", and leaves "D1.txt" for the date step.
    ''' </summary>
    Public Sub xFindCompInfoFromCompName(CompID As String, CompFileName As String,
                              ByRef CompName As String,
                              ByRef CompPlace As String,
                              ByRef CompDate As String)
        Dim dashpos As Integer

        ' An empty name shows two messages and then End stops the whole application, so the caller
        ' never regains control.
        If CompFileName = "" Then
            MsgBox("Invalid call to xFindCompInfoFromCompID, CompFileName is empty.")
            MsgBox("SyveVel will now be terminated.")
            End
        End If

        Dim FileNameWoID As String = CompFileName

        ' InStr is 1-based and returns 0 when there is no underscore, so Mid from position 1 then
        ' keeps the whole string.
        dashpos = InStr(FileNameWoID, "_")
        FileNameWoID = Mid(FileNameWoID, dashpos + 1)

        ' At least three underscores are required; with fewer, dashpos is 0 and Mid receives a
        ' length of -1, which raises an ArgumentException.
        dashpos = InStr(FileNameWoID, "_")
        CompName = Mid(FileNameWoID, 1, dashpos - 1)
        FileNameWoID = Mid(FileNameWoID, dashpos + 1)

        dashpos = InStr(FileNameWoID, "_")
        CompPlace = Mid(FileNameWoID, 1, dashpos - 1)
        FileNameWoID = Mid(FileNameWoID, dashpos + 1)

        ' Searching the reversed text finds the last dot, measured from the end. For "D1.txt" the
        ' reversed "txt.1D" has the dot at 4, so 6 - 4 = 2 characters give "D1". With no dot,
        ' dotpos is 0 and the whole remainder becomes CompDate.
        Dim dotpos As Integer = InStr(1, StrReverse(FileNameWoID), ".")
        CompDate = Mid(FileNameWoID, 1, Len(FileNameWoID) - dotpos)

    End Sub

    ''' <summary>
    ''' Counts every file directly in spCompFolder, whatever its extension, without subfolders; a
    ''' missing folder or any other exception gives 0.
    ''' </summary>
    Function GetTotNumSavedComps() As Integer

        Try
            Dim strFiles() As String
            strFiles = Directory.GetFiles(spCompFolder)
            GetTotNumSavedComps = strFiles.Length

        Catch ex As Exception
            GetTotNumSavedComps = 0
        End Try

    End Function

    ''' <summary>
    ''' True when a form later in the sequence than CurrentForm is saved. Form 1 checks forms 2 to
    ''' 5, but only while sp_CompFormRequiresDispose is set. Form 2 checks only form 5, form 3
    ''' checks forms 4 and 5, and form 4 checks form 5. Any other value, including 5, returns False.
    ''' </summary>
    Private Function PostFormsAreSaved(SN As Integer, CurrentForm As Integer) As Boolean

        PostFormsAreSaved = False
        Select Case CurrentForm
            Case 1
                If sp_CompFormRequiresDispose Then
                    If Comp.FormIsSaved(2) Or Comp.FormIsSaved(3) Or
                        Comp.FormIsSaved(4) Or Comp.FormIsSaved(5) Then PostFormsAreSaved = True
                End If
            Case 2
                If Comp.FormIsSaved(5) Then PostFormsAreSaved = True
            Case 3
                If Comp.FormIsSaved(4) Or Comp.FormIsSaved(5) Then PostFormsAreSaved = True
            Case 4
                If Comp.FormIsSaved(5) Then PostFormsAreSaved = True
        End Select
    End Function

    ''' <summary>
    ''' Dispose and the Nothing assignment sit in separate Try blocks, so the entry is still cleared
    ''' if Dispose throws, for example on an entry that is already Nothing. Only slot 1 is touched.
    ''' </summary>
    Public Sub SetThisFormToNothing(formNum As Integer)
        Try
            Frm(1, formNum).Dispose()
        Catch ex As Exception
        End Try
        Try
            Frm(1, formNum) = Nothing
        Catch ex As Exception
        End Try

    End Sub

    Sub CloseAllForms2(exitProgram As Boolean)
        MsgBox("Do Not Use 1!")
        ' Forms 6, 7 and 8 are closed before forms 1 to 5, each in its own Try so one failure does
        ' not stop the rest. The entries are not set to Nothing, so AllFormsClosed still counts
        ' these forms as open.
        Try
            Frm(1, 6).Close()
            Frm(1, 6).Dispose()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 7).Close()
            Frm(1, 7).Dispose()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 8).Close()
            Frm(1, 8).Dispose()
        Catch ex As Exception
        End Try

        Try
            Frm(1, 1).Close()
            Frm(1, 1).Dispose()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 2).Close()
            Frm(1, 2).Dispose()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 3).Close()
            Frm(1, 3).Dispose()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 4).Close()
            Frm(1, 4).Dispose()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 5).Close()
            Frm(1, 5).Dispose()
        Catch ex As Exception
        End Try

        WriteLastUsedCompFile()

        ' The last-used file is written first, whatever exitProgram is; only when the program
        ' keeps running is slot 1 passed on for disposal.
        If Not exitProgram Then xDisposeComp2(1)

    End Sub

    ''' <summary>
    ''' True only when every entry 1..sp_TotNumFormsInSlot of the slot is Nothing. A disposed form
    ''' still held in the array counts as open, which is why the release routines null their
    ''' entries. With sp_FormsTest set, entry and result are logged.
    ''' </summary>
    Function AllFormsClosed(SlotNum As Integer) As Boolean

        If sp_FormsTest Then LogActiveSub(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
            System.Reflection.MethodBase.GetCurrentMethod().Name,
            False, "")

        AllFormsClosed = True
        For iform As Integer = 1 To sp_TotNumFormsInSlot
            If Not IsNothing(Frm(SlotNum, iform)) Then AllFormsClosed = False
        Next

        If sp_FormsTest Then LogActiveSub2(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
            System.Reflection.MethodBase.GetCurrentMethod().Name, False, "",
            True, CStr(AllFormsClosed))

    End Function

    Public Sub xDisposeComp(SlotNum As Integer)
        MsgBox("Do Not Use: xDisposeComp")

        If sp_FormsTest Then LogActiveSub(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
            System.Reflection.MethodBase.GetCurrentMethod().Name,
            False, "")
        ' The slot receives a fresh CompetitionData, so later reads of CC(SlotNum) see an empty
        ' competition.
        CC(SlotNum) = New CompetitionData
        sp_CompFileName = ""
        sp_CompDisplayName = ""

        ' Both branches leave sp_CompNotYetSaved1stTime True, so the next save is treated as a
        ' first save.
        If sp_CompNotYetSaved1stTime Then
        Else
            sp_CompNotYetSaved1stTime = True
        End If
        ReSetAllSavedInfo(SlotNum)
        F0.UpdateMainMenuItems9()
    End Sub

    Public Sub xDisposeComp2(SlotNum As Integer)
        MsgBox("Do Not Use: xDisposeComp2")

    End Sub

    ''' <summary>
    ''' FormIsSaved is indexed by form only and is shared across slots, while FormHasMandentoryData
    ''' is indexed by slot and form.
    ''' </summary>
    Private Sub ReSetAllSavedInfo(SlotNum As Integer)

        For iform As Integer = 1 To sp_TotNumFormsInSlot
            Comp.FormIsSaved(iform) = False
            Comp.FormHasMandentoryData(SlotNum, iform) = False
        Next

    End Sub

    ''' <summary>
    ''' The module name is padded with 50 dashes and cut to 22 characters, so the sub names line up.
    ''' "M4x" becomes "M4x", a space and 18 dashes, then "&gt; " and the sub name. Module names of
    ''' 22 characters or more lose their tail and the separator dashes.
    ''' </summary>
    Public Sub LogActiveSub(CallingModule As String, CallingSub As String,
            NewSection As Boolean, NewSectionText As String)
        ' Writes the log file to remmber the calling routine

        Dim SpecialLine As String

        SpecialLine = CallingModule & " " & StrDup(50, "-")
        SpecialLine = Left(SpecialLine, 22) & ">" & " " & CallingSub

        If NewSection Then
            ' WriteLine(vbCrLf) writes a CRLF plus its own line end, leaving a blank line before
            ' the banner, which is cut to 140 characters.
            LogFileForms.WriteLine(vbCrLf)
            Dim tpText As String
            tpText = StrDup(50, "*") & " Start new user Session from" &
                    " --> " & NewSectionText & " " & StrDup(100, "*")
            LogFileForms.WriteLine(Left(tpText, 140))
        End If

        LogFileForms.WriteLine(SpecialLine)
    End Sub

    Public Sub LogActiveSub2(CallingModule As String, CallingSub As String,
            NewSection As Boolean, NewSectionText As String,
            IsFuncton As Boolean, FunctionValue As String)
        ' Writes the log file to remmber the calling routine

        Dim SpecialLine As String

        SpecialLine = CallingModule & " " & StrDup(50, "-")
        SpecialLine = Left(SpecialLine, 22) & ">" & " " & CallingSub
        ' For functions the line is padded again and cut at 70, so the upper-cased result starts
        ' at column 72: AllFormsClosed returning "True" ends in "> TRUE".
        If IsFuncton Then
            SpecialLine = SpecialLine & " " & StrDup(70, "-")
            SpecialLine = Left(SpecialLine, 70) & ">" & " " & UCase(FunctionValue)
        End If

        If NewSection Then
            LogFileForms.WriteLine(vbCrLf)
            Dim tpText As String
            tpText = StrDup(50, "*") & " Start New User Session from" &
                    " --> " & NewSectionText & " " & StrDup(100, "*")
            LogFileForms.WriteLine(Left(tpText, 140))
        End If

        LogFileForms.WriteLine(SpecialLine)
    End Sub

    Public Sub LogActiveSubOSS(Starting As Boolean, CallingModule As String,
            CallingSub As String,
            S As Integer, H As Integer)
        Dim SpecialLine As String

        ' Left(…, 10) turns both labels into exactly 10 characters, "Entering" plus two spaces or
        ' "Leaving" plus three. The sub name then fills to column 30, and names over 20 characters
        ' are truncated before "CurHeat = S,H".
        If Starting Then SpecialLine = "Entering            "
        If Not Starting Then SpecialLine = "Leaving              "
        SpecialLine = Left(SpecialLine, 10) & CallingSub & StrDup(50, " ")
        SpecialLine = Left(SpecialLine, 30) &
                        "CurHeat = " & CStr(S) & "," & CStr(H)
        ' Each entry into LoadHeat is preceded by an empty line, which separates the trace for one
        ' heat from the next.
        If Starting And CallingSub = "LoadHeat" Then LogFileForms.
            WriteLine("")
        LogFileForms.WriteLine(SpecialLine)
    End Sub

    Public Sub DisplayMenuItemStatus()
        Dim tpText As String

        ' One "Comp = True/False" line per form, in form order; the form number itself is not
        ' printed. Concatenating onto the unassigned tpText works because VB treats a Nothing
        ' string as empty.
        For iform As Integer = 1 To sp_TotNumFormsInSlot
            If Comp.FormIsSaved(iform) Then
                tpText = tpText & "Comp = True" & vbCrLf
            Else
                tpText = tpText & "Comp = False" & vbCrLf
            End If
        Next

        MsgBox(tpText)

    End Sub

    Public Sub ReSetUserInfo(Visible As Boolean, WhatToShow As String)
        ' Every label and the text box are hidden first, so each call starts from a blank screen;
        ' Visible = False stops right after this.
        With F0
            .lbl_Info0.Visible = False
            .lbl_Info0vrf.Visible = False
            .lbl_Info1.Visible = False
            .lbl_Info2.Visible = False
            .lbl_Info3.Visible = False
            .lbl_Info4.Visible = False
            .lbl_Info5.Visible = False
            .lbl_Info6.Visible = False
            .tbox_DoNotUse.Visible = False
            If Not Visible Then Exit Sub
            Select Case WhatToShow

                Case "Welcome"
                    ' Positions are fractions of MyMdiClient's current size, so the labels stay
                    ' where they are if the client is later resized until this routine runs again.
                    If tpShowDevelopmentVersion Then
                        .tbox_DoNotUse.Location = New Point(CInt(0.1 * MyMdiClient.Width),
                                                            CInt(0.1 * MyMdiClient.Height))
                        .tbox_DoNotUse.Visible = True
                        .tbox_DoNotUse.ForeColor = System.Drawing.Color.Red
                    End If

                    F0.lbl_Info0.Visible = True
                    F0.lbl_Info0.Text = txtF00T520
                    ' Text is assigned before Location, so any size change from the new text is in
                    ' place when Width is read. With a client 1000 wide and a label 400 wide, X =
                    ' 0.05 * 600 = 30.
                    F0.lbl_Info0.Location = New Point(
                                CInt(0.05 * (MyMdiClient.Width - F0.lbl_Info0.Width)),
                                 CInt(0.6 * MyMdiClient.Height))
                    F0.lbl_Info0vrf.Visible = True
                    F0.lbl_Info0vrf.Text = "(version " & sp_thisGP_VersionDotReleaseDotFix & ")"
                    ' The version label sits 20 pixels right of lbl_Info0, its top placed 1.2 of
                    ' its own height above lbl_Info0's bottom, so the two bottoms roughly align.
                    F0.lbl_Info0vrf.Location = New Point(
                               F0.lbl_Info0.Location.X + F0.lbl_Info0.Width + 20,
                               F0.lbl_Info0.Location.Y + F0.lbl_Info0.Height - CInt(1.2 * F0.lbl_Info0vrf.Height))

                    F0.lbl_Info1.Text = txtF00T523
                    F0.lbl_Info2.Text = txtF00T525
                    F0.lbl_Info3.Text = txtF00T526
                    ' Lines are spaced 5% of the client height apart; a 600-high client gives Y =
                    ' 450, 480 and 510 at X = 50 for a 1000-wide client.
                    F0.lbl_Info1.Location = New Point(CInt(0.05 * MyMdiClient.Width),
                            CInt(0.75 * MyMdiClient.Height))
                    F0.lbl_Info2.Location = New Point(CInt(0.05 * MyMdiClient.Width),
                            CInt(0.8 * MyMdiClient.Height))
                    F0.lbl_Info3.Location = New Point(CInt(0.05 * MyMdiClient.Width),
                            CInt(0.85 * MyMdiClient.Height))
                    F0.lbl_Info1.Visible = True
                    F0.lbl_Info2.Visible = True
                    F0.lbl_Info3.Visible = True

                Case "ChooseComp"
                    .lbl_Info1.Text = txtF00T521
                    .lbl_Info2.Text = txtF00T523
                    .lbl_Info3.Text = txtF00T524
                    .lbl_Info4.Text = txtF00T525
                    .lbl_Info5.Text = txtF00T526
                    .lbl_Info6.Text = txtF00T527

                    ' Six lines at 10% across, stacked from 10% to 35% down in 5% steps; a
                    ' 600-high client gives Y = 60, 90 … 210.
                    .lbl_Info1.Location = New Point(CInt(0.1 * MyMdiClient.Width),
                            CInt(0.1 * MyMdiClient.Height))
                    .lbl_Info2.Location = New Point(CInt(0.1 * MyMdiClient.Width),
                            CInt(0.15 * MyMdiClient.Height))
                    .lbl_Info3.Location = New Point(CInt(0.1 * MyMdiClient.Width),
                            CInt(0.2 * MyMdiClient.Height))
                    .lbl_Info4.Location = New Point(CInt(0.1 * MyMdiClient.Width),
                            CInt(0.25 * MyMdiClient.Height))
                    .lbl_Info5.Location = New Point(CInt(0.1 * MyMdiClient.Width),
                            CInt(0.3 * MyMdiClient.Height))
                    .lbl_Info6.Location = New Point(CInt(0.1 * MyMdiClient.Width),
                            CInt(0.35 * MyMdiClient.Height))

                    .lbl_Info1.Visible = True
                    .lbl_Info2.Visible = True
                    .lbl_Info3.Visible = True
                    .lbl_Info4.Visible = True
                    .lbl_Info5.Visible = True
                    .lbl_Info6.Visible = True

                Case "NoMoreComps"

                    .lbl_Info1.Text = txtF00T522
                    .lbl_Info2.Text = txtF00T523
                    .lbl_Info3.Text = txtF00T525
                    .lbl_Info4.Text = txtF00T526
                    .lbl_Info5.Text = txtF00T527

                    .lbl_Info1.Location = New Point(CInt(0.1 * MyMdiClient.Width),
                            CInt(0.1 * MyMdiClient.Height))
                    .lbl_Info2.Location = New Point(CInt(0.1 * MyMdiClient.Width),
                            CInt(0.15 * MyMdiClient.Height))
                    .lbl_Info3.Location = New Point(CInt(0.1 * MyMdiClient.Width),
                            CInt(0.2 * MyMdiClient.Height))
                    .lbl_Info4.Location = New Point(CInt(0.1 * MyMdiClient.Width),
                            CInt(0.25 * MyMdiClient.Height))
                    .lbl_Info5.Location = New Point(CInt(0.1 * MyMdiClient.Width),
                            CInt(0.3 * MyMdiClient.Height))

                    .lbl_Info1.Visible = True
                    .lbl_Info2.Visible = True
                    .lbl_Info3.Visible = True
                    .lbl_Info4.Visible = True
                    .lbl_Info5.Visible = True

                ' An unknown code leaves every label hidden and only shows a message.
                Case Else
                    MsgBox("Invalid WhatToShow code!")
            End Select

        End With
    End Sub

    ''' <summary>
    ''' Each flag selects slot-1 windows, with F78 covering forms 7 and 8 together, and form 1 is
    ''' never touched. Close and Dispose each get their own Try, so Dispose is still attempted after
    ''' a failed Close. A log line is written only when its call did not throw.
    ''' </summary>
    Public Sub ReleaseOpenForms1(caller As String, SN As Integer, F2 As Boolean,
                    F3 As Boolean, F4 As Boolean, F5 As Boolean,
                    F6 As Boolean, F78 As Boolean)
        ' Close all open forms in competition
        If F2 Then
            If Not Frm(1, 2) Is Nothing Then
                Try
                    Frm(1, 2).Close()
                    DumpReleaseOpenForms(caller, "Race", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, 2).Dispose()
                    DumpReleaseOpenForms(caller, "Race", "Disposed")
                Catch ex As Exception
                End Try
                ' The entry is cleared whether or not Close or Dispose succeeded, so
                ' AllFormsClosed treats the form as gone.
                Frm(1, 2) = Nothing
            End If
        End If
        If F3 Then
            If Not Frm(1, 3) Is Nothing Then
                Try
                    Frm(1, 3).Close()
                    DumpReleaseOpenForms(caller, "TPI", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, 3).Dispose()
                    DumpReleaseOpenForms(caller, "TPI", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, 3) = Nothing
            End If
        End If

        If F4 Then
            If Not Frm(1, 4) Is Nothing Then
                Try
                    Frm(1, 4).Close()
                    DumpReleaseOpenForms(caller, "Draw", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, 4).Dispose()
                    DumpReleaseOpenForms(caller, "Draw", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, 4) = Nothing
            End If
        End If
        If F5 Then
            If Not Frm(1, 5) Is Nothing Then
                Try
                    Frm(1, 5).Close()
                    DumpReleaseOpenForms(caller, "OSS", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, 5).Dispose()
                    DumpReleaseOpenForms(caller, "OSS", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, 5) = Nothing
            End If
        End If
        If F6 Then
            If Not Frm(1, 6) Is Nothing Then
                Try
                    Frm(1, 6).Close()
                    DumpReleaseOpenForms(caller, "Signs", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, 6).Dispose()
                    DumpReleaseOpenForms(caller, "Signs", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, 6) = Nothing
            End If
        End If
        If F78 Then
            If Not Frm(1, 7) Is Nothing Then
                Try
                    Frm(1, 7).Close()
                    DumpReleaseOpenForms(caller, "AP", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, 7).Dispose()
                    DumpReleaseOpenForms(caller, "AP", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, 7) = Nothing
            End If
            If Not Frm(1, 8) Is Nothing Then
                Try
                    Frm(1, 8).Close()
                    DumpReleaseOpenForms(caller, "AR", "Closed")
                Catch ex As Exception
                End Try
                Try
                    Frm(1, 8).Dispose()
                    DumpReleaseOpenForms(caller, "AR", "Disposed")
                Catch ex As Exception
                End Try
                Frm(1, 8) = Nothing
            End If
        End If

        F0.UpdateMainMenuItems9()

    End Sub

    ''' <summary>
    ''' Clears the stored data of each selected form, but only when it is saved or has mandatory
    ''' data; otherwise nothing happens and nothing is logged. The windows themselves are left
    ''' alone, so it is usually paired with ReleaseOpenForms1.
    ''' </summary>
    Public Sub ReleaseOpenForms2(caller As String, SN As Integer, F2 As Boolean,
                    F3 As Boolean, F4 As Boolean, F5 As Boolean, F6 As Boolean,
                    F78 As Boolean)
        ' Delete all open forms data in competition

        If F2 = True Then

            ' The saved flag is dropped before the ClearComp460 call, and the mandatory flag only
            ' after it, both in slot 1.
            If Comp.FormIsSaved(2) Or Comp.FormHasMandentoryData(1, 2) Then
                Comp.FormIsSaved(2) = False
                Comp.ClearComp460_Form2()
                Comp.FormHasMandentoryData(1, 2) = False
                DumpReleaseOpenForms(caller, "Race", "Deleted")
            End If
        End If
        If F3 = True Then
            If Comp.FormIsSaved(3) Or Comp.FormHasMandentoryData(1, 3) Then
                Comp.FormIsSaved(3) = False
                Comp.ClearComp460_Form3()
                Comp.FormHasMandentoryData(1, 3) = False
                DumpReleaseOpenForms(caller, "TPI", "Deleted")
            End If
        End If
        If F4 = True Then
            If Comp.FormIsSaved(4) Or Comp.FormHasMandentoryData(1, 4) Then
                Comp.FormIsSaved(4) = False
                Comp.ClearComp460_Form4()
                Comp.FormHasMandentoryData(1, 4) = False
                DumpReleaseOpenForms(caller, "Draw", "Deleted")
            End If
        End If
        If F5 Then
            If Comp.FormIsSaved(5) Or Comp.FormHasMandentoryData(1, 5) Then
                Comp.FormIsSaved(5) = False
                Comp.ClearComp460_Form5()
                Comp.FormHasMandentoryData(1, 5) = False
                DumpReleaseOpenForms(caller, "OSS", "Deleted")
            End If
        End If
        If F6 Then
            If Comp.FormIsSaved(6) Or Comp.FormHasMandentoryData(1, 6) Then
                Comp.FormIsSaved(6) = False
                Comp.ClearComp460_Form6()
                Comp.FormHasMandentoryData(1, 6) = False
                DumpReleaseOpenForms(caller, "Signs", "Deleted")
            End If
        End If
        If F78 = True Then
            If Comp.FormIsSaved(7) Or Comp.FormHasMandentoryData(1, 7) Then
                Comp.FormIsSaved(7) = False
                Comp.ClearComp460_Form7()
                Comp.FormHasMandentoryData(1, 7) = False
                DumpReleaseOpenForms(caller, "AP", "Deleted")
            End If
            If Comp.FormIsSaved(8) Or Comp.FormHasMandentoryData(1, 8) Then
                Comp.FormIsSaved(8) = False
                Comp.ClearComp460_Form8()
                Comp.FormHasMandentoryData(1, 8) = False
                DumpReleaseOpenForms(caller, "AR", "Deleted")
            End If
        End If

        F0.UpdateMainMenuItems9()

    End Sub

    ''' <summary>
    ''' Writes only while tpAutoTest is set. The path is built by plain concatenation, so
    ''' spFullPrintFolderName must end with a path separator. CreateDirectory does nothing if the
    ''' folder exists, each line is appended, and any IO error is swallowed.
    ''' </summary>
    Private Sub DumpReleaseOpenForms(caller As String, form As String, action As String)

        If Not tpAutoTest Then Exit Sub

        Try
            Dim File2PLReason As String = spFullPrintFolderName &
                     "DumpReleaseOpenForms.txt"

            System.IO.Directory.CreateDirectory(spFullPrintFolderName)

            Using PLreason As StreamWriter = System.IO.File.AppendText(File2PLReason)

                ' An action other than Closed, Disposed or Deleted opens the file but writes
                ' nothing.
                If action = "Closed" Or action = "Disposed" Then
                    PLreason.WriteLine("the " & form & " form was " & action & " from " & caller & ".")
                Else
                    If action = "Deleted" Then
                        PLreason.WriteLine("the " & form & " forms Data was " & action & " from " & caller & ".")
                    End If
                End If

            End Using
        Catch e As Exception
        End Try

    End Sub

End Module
