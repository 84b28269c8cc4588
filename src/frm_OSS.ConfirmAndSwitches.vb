' Handles the form's set-up of semi-final and final heats, heat start times and arenas, the six
' scoring switches, and the ranking of lines in a heat. Each button click opens a modal dialog,
' exchanging data through comma-separated strings in its AccessibleName and AccessibleDescription
' or through arrays it edits in place. Results are written into Comp and persisted with
' WriteCompFile. For the checkboxes, MouseDown arms a per-box flag and CheckedChanged undoes the
' click and opens the switch dialog. ConfigureOssSwitches then re-arms the flag and calls the
' matching _Set method for each switch that changed, which applies, styles and saves it.
Option Explicit On
Option Infer Off

Imports EXCEL = Microsoft.Office.Interop.Excel
Imports System.Math
Imports GemBox.Spreadsheet


Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

#Region "Class Level Variables"
  ' Class Level Variables
  Private PreparedOSSRaces As Integer
#End Region

#Region "Declarations"
  ''' <summary>
  ''' Close-race button style chosen by chbox_PosMode_Set; applied to the existing btn_CloseRace
  ''' buttons and also kept here in these fields.
  ''' </summary>
  Private CloseRaceButtonBackColor As System.Drawing.Color
  Private CloseRaceButtonForeColor As System.Drawing.Color
  Private CloseRaceButtonFont As Drawing.Font

  ' flags to control recurssion to one level
  Private chbox_OSSTestMode_ExecuteCode As Boolean
  ''' <summary>
  ''' Each flag is set True by a user MouseDown or by ConfigureOssSwitches just before a _Set call,
  ''' and cleared as the first act of the handler that consumes it. The Checked assignments that
  ''' raise CheckedChanged again then find it False and return at once.
  ''' </summary>
  Private chbox_AutoUploadCurHeat_ExecuteCode As Boolean
  Private chbox_AssistLiveStream_ExecuteCode As Boolean
  Private chbox_CountBack_ExecuteCode As Boolean
  Private chbox_PosMode_ExecuteCode As Boolean
  Private chbox_TotalsOnly_ExecuteCode As Boolean

  Private OSS As OnlineScoreSheet

#End Region

#Region "AutoSave OSS to DYC"

    ''' <summary>
    ''' Ranks the lines of session S, heat H by score, highest first, writing positions into
    ''' Comp.OssPos, then saves the comp file. Equal scores share a position and the following
    ''' position skips past them.
    ''' </summary>
    Private Sub FillInPositions(ByVal S As Integer, ByVal H As Integer)
        ' Purpose: filling in Order of Finish based on final tallys on display
        Dim TieSwap As Boolean
        Dim xPosLine As Short
        Dim Line As Integer
        Dim xTestLine As Integer
        Dim ValTest As Double
        ' Sized NumLines + 1 so the 1-based line numbers index it directly; element 0 is never
        ' used.
        Dim TestArray() As Double = New Double(Comp.OssNumLines(S, H)) {}

        ' Fill in Test Array
        If (Comp.CFtoFinals) Then
            If (Comp.isFirstSession(S)) Then
                For xTestLine = 1 To Comp.OssNumLines(S, H)
                    TestArray(xTestLine) = Text2Double(Comp.OssTotal(S, H, xTestLine))
                Next
            Else
                For xTestLine = 1 To Comp.OssNumLines(S, H)
                    TestArray(xTestLine) = Text2Double(Comp.OssGT(S, H, xTestLine))
                Next
            End If
        Else
            If (Comp.isSession(S) = True) Or (Comp.isSemiFinal(S) = True) Then
                For xTestLine = 1 To Comp.OssNumLines(S, H)
                    TestArray(xTestLine) = Text2Double(Comp.OssTotal(S, H, xTestLine))
                Next
            ElseIf Not (Comp.hasDoubleFinal()) Then
                For xTestLine = 1 To Comp.OssNumLines(S, H)
                    TestArray(xTestLine) = Text2Double(Comp.OssTotal(S, H, xTestLine))
                Next
            ElseIf Comp.isFirstDblFinal(S) Then
                For xTestLine = 1 To Comp.OssNumLines(S, H)
                    TestArray(xTestLine) = Text2Double(Comp.OssTotal(S, H, xTestLine))
                Next
            Else
                For xTestLine = 1 To Comp.OssNumLines(S, H)
                    TestArray(xTestLine) = Text2Double(Comp.OssGT(S, H, xTestLine))
                Next
            End If
        End If
        ' Search Array and fully sort positions
        For Line = 1 To Comp.OssNumLines(S, H)
            TieSwap = True
            ' Starts at -1 so that after k lines share the top score it holds k - 1, the number of
            ' extra places those tied lines take up.
            xPosLine = -1
            ' -99 is both the starting maximum and the mark for lines already ranked, so the
            ' ranking assumes every real score is above -99.
            ValTest = -99.0
            For xTestLine = 1 To Comp.OssNumLines(S, H)
                If TestArray(xTestLine) > ValTest Then
                    ValTest = TestArray(xTestLine)
                End If
            Next
            For xTestLine = 1 To Comp.OssNumLines(S, H)
                If TestArray(xTestLine) = ValTest Then
                    xPosLine = xPosLine + 1
                    Comp.OssPos(S, H, xTestLine) = Line
                    TestArray(xTestLine) = -99.0
                End If
            Next
            Line = Line + xPosLine
        Next
        WriteCompFile(sp_CompFileName)
    End Sub

  Private Sub AutoSaveOSS()

  End Sub

#End Region

#Region "Processing Button Events"
  ''' <summary>
  ''' Refuses to run once the first stage after the sessions has started: the semi-final if one is
  ''' configured, otherwise the finals. Otherwise collects the new heat layout and, when all
  ''' sessions are closed, resets tie-breaks and draws.
  ''' </summary>
  Private Sub btn_ConfirmSemiAndFinals_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ConfirmSemiAndFinals.Click
    'set up SemiFinalists & Order of Finish
    If (Comp.NumSemiFinals = 1 And Comp.SemiFinalsStarted()) Or (Comp.NumSemiFinals = 0 And Comp.FinalsStarted()) Then
      MsgBox("The (Semi)-Finals have started. " &
           "Please use OSS Update instead.")
      Exit Sub
    End If
    Dim UserResponse As DialogResult
    ' UserResponse comes back ByRef with the final answer of the configuration and confirmation
    ' dialogs.
    ProcessUserInputConfirmSemiAndFinals(UserResponse)
    If UserResponse = Windows.Forms.DialogResult.Cancel Then Exit Sub
    ' Must follow the previous call, which has just written the new heat and line counts into
    ' Comp.
    ConfigureOssArrays2()

    If Comp.SessionClosed(Comp.NumSessions) And Not (Comp.SemiFinalsStarted() Or Comp.FinalsStarted()) Then
      Dim msg, caption As String
      Dim S1, S2 As String
      caption = "Tie-Break and (Semi)-Finals are Reset"
      msg = "The Sessions are closed."
      S1 = ControlChars.CrLf & ControlChars.CrLf
      msg = msg & S1 & "Tie-Breaks (if they exist) will be cleared and recalculated."
      S2 = ControlChars.CrLf & ControlChars.CrLf
      msg = msg & S2 & "The Draw for the Semi-Final (if used) and for the Finals will be cleared and recalculated."
      'Note that the MessageBox Class contains only static functions 
      MessageBox.Show(msg, caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
      ' Draw will be run before final
      Comp.TB1_Exists = False
      ' Both tie-break flags are cleared before CloseHeat; if CloseHeat sets either again, the
      ' matching tie-break is loaded below instead of the heat.
      Comp.TB2_Exists = False

      ' Clears the draw of every line of every heat from Comp.FirstSemiFinal() up to index
      ' NumSessions + NumSemiFinals + NumFinals, the last final session.
      For S As Integer = Comp.FirstSemiFinal() To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
        For H As Integer = 1 To Comp.OssNumHeats(S)
          For J As Integer = 1 To Comp.OssNumLines(S, H)
            Comp.OssDraw(S, H, J) = ""
          Next
        Next
      Next

      ' Points the display at the last heat of the last session so CloseHeat acts on it before the
      ' reload.
      CurrentlyDisplayedSession = Comp.NumSessions
      CurrentlyDisplayedHeat = Comp.OssNumHeats(Comp.NumSessions)
      CloseHeat()
      If Comp.TB1_Exists = True Then
        LoadTieBreak(1)
      ElseIf Comp.TB2_Exists = True Then
        LoadTieBreak(2)
      Else
        LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
      End If
    End If


    ' Reached whenever the user did not cancel, whether or not the reset block ran, so the new
    ' layout is saved and the session buttons are rebuilt.
    WriteCompFile(sp_CompFileName)
    CreateSessionButtonPanel()

    RePositionSessionButtonPanel()

  End Sub

  ''' <summary>
  ''' Shows frm_ConfFin with FirstTimeLoad passed in through AccessibleName, parses the heat and
  ''' line counts it returns, asks for confirmation, then writes the counts into Comp.
  ''' </summary>
  Private Sub ProcessUserInputConfirmSemiAndFinals(ByRef returnStatus As DialogResult)
    Dim LowerFinals As Boolean
    Dim NumSemiHeats As Integer, NumFinalLines As Integer
    Dim SemiLines() As Integer
    Dim FinalLines() As Integer
    Dim UserResponse As DialogResult = DialogResult.None
    Dim Running As Boolean
    Dim Line, i As Integer
    Dim InterHeat As Boolean = False
    Dim InterLine As Boolean = False
    Dim ConfirmSemi As Boolean = False
    Dim ConfirmFinal As Boolean = False
    Dim caption As String
    Running = False

    Dim frm_ConfirmFinal As frm_ConfFin
    caption = "Configure (Semi-)Finals"

    frm_ConfirmFinal = New frm_ConfFin()
    frm_ConfirmFinal.AccessibleName = CStr(FirstTimeLoad)
    UserResponse = frm_ConfirmFinal.ShowDialog()

    If UserResponse = Windows.Forms.DialogResult.OK Then
      If Comp.NumSemiFinals = 0 Then
        ' Without semi-finals, AccessibleName holds the number of final heats and
        ' AccessibleDescription the line count of each. Example: "3" with "8,8,6" gives
        ' FinalLines(1..3) = 8, 8, 6.
        NumFinalLines = CInt(frm_ConfirmFinal.AccessibleName)             'Max Lanes
        FinalLines = New Integer(NumFinalLines) {}
        Dim MaxArray As String() = frm_ConfirmFinal.AccessibleDescription.Split(New [Char]() {","c})

        For Line = 1 To NumFinalLines
          FinalLines(Line) = CInt(MaxArray(Line - 1))
        Next
      ElseIf Comp.NumSemiFinals = 1 Then
        ' With one semi-final, AccessibleName is "lowerFinals,semiHeats,finalHeats" and
        ' AccessibleDescription lists the semi heat line counts followed by the final ones. Line2
        ' walks that list: "True,2,3" with "10,10,8,8,6" gives SemiLines 10,10 and FinalLines
        ' 8,8,6.
        Dim Inputs As String() = frm_ConfirmFinal.AccessibleName.Split(New [Char]() {","c})
        LowerFinals = CBool(Inputs(0))
        NumSemiHeats = CInt(Inputs(1))
        NumFinalLines = CInt(Inputs(2))
        Dim MaxArray As String() = frm_ConfirmFinal.AccessibleDescription.Split(New [Char]() {","c})
        SemiLines = New Integer(NumSemiHeats) {}
        FinalLines = New Integer(NumFinalLines) {}
        Dim Line2 As Integer
        Line2 = 0
        For Line = 1 To NumSemiHeats
          SemiLines(Line) = CInt(MaxArray(Line2))
          Line2 = Line2 + 1
        Next
        For Line = 1 To NumFinalLines
          FinalLines(Line) = CInt(MaxArray(Line2))
          Line2 = Line2 + 1
        Next
      End If
    End If
    ' Disposed only after AccessibleName and AccessibleDescription have been read.
    frm_ConfirmFinal.Dispose()

    ' System settings confirm box
    '---------------------------'

    If UserResponse = Windows.Forms.DialogResult.OK Then
      ' Once the user ticks the box in frm_SaveConfirm2, spDisSaveMsg1 stays True and later
      ' confirmations are skipped with an OK answer.
      If spDisSaveMsg1 Then
        UserResponse = DialogResult.OK
      Else
        ' A one-element array lets the confirmation form hand back its checkbox state, since the
        ' array is shared by reference.
        Dim blnTempVar(0) As Boolean
        ' Create an instance
        Dim NewSettingConfMessage As New frm_SaveConfirm2(Me.Name, "N/A", caption, blnTempVar)
        ' Output to Screen
        UserResponse = NewSettingConfMessage.ShowDialog()
        ' Destory the instance
        NewSettingConfMessage.Dispose()
        ' Assign checkbox
        If blnTempVar(0) Then spDisSaveMsg1 = True
      End If
    End If

    ' Start to Process User Responces
    '---------------------------------'

    ' If reponse set to SAVE
    If (UserResponse = Windows.Forms.DialogResult.Yes) Or (UserResponse = Windows.Forms.DialogResult.OK) Then

      'set up Array tbl_OssNumHeats(), tbl_OssNumLines() & fill them
      If (Comp.NumSemiFinals = 1) Then
        ' MaxUsedHeats and MaxUsedLines only ever grow. They are raised to cover the semi heat
        ' count and the final heat count, held in NumFinalLines, so arrays sized from them fit the
        ' new layout.
        If (MaxUsedHeats < NumSemiHeats) Then
          MaxUsedHeats = NumSemiHeats
        End If
      End If

      If MaxUsedHeats < NumFinalLines Then
        MaxUsedHeats = NumFinalLines
      End If


      ' The largest line count of any semi or final heat raises MaxUsedLines.
      If (Comp.NumSemiFinals = 1) Then
        For Line = 1 To NumSemiHeats
          If MaxUsedLines < SemiLines(Line) Then
            MaxUsedLines = SemiLines(Line)
          End If
        Next
      End If
      For Line = 1 To NumFinalLines
        If MaxUsedLines < FinalLines(Line) Then
          MaxUsedLines = FinalLines(Line)
        End If
      Next


      If (Comp.NumSemiFinals = 1) Then
        Comp.OssNumHeats(Comp.FirstSemiFinal) = NumSemiHeats
      End If

      ' Every final session from FirstFinal to LastFinal gets the same heat count and the same
      ' line count per heat.
      For i = Comp.FirstFinal To Comp.LastFinal
        Comp.OssNumHeats(i) = NumFinalLines
      Next

      If (Comp.NumSemiFinals = 1) Then
        For Line = 1 To Comp.OssNumHeats(Comp.FirstSemiFinal)
          Comp.OssNumLines(Comp.FirstSemiFinal, Line) = SemiLines(Line)
        Next
      End If
      For i = Comp.FirstFinal To Comp.LastFinal
        For Line = 1 To Comp.OssNumHeats(i)
          Comp.OssNumLines(i, Line) = FinalLines(Line)
        Next
      Next

      ' When there is no semi-final, LowerFinals keeps its default False, so lower finals are
      ' switched off.
      Comp.LowerFinals = LowerFinals
      If Comp.LowerFinals Then
        ' Session NumSessions + 2 is split into one upper final, heat 2 as B_FinalNum, and the
        ' rest as lower finals. For example 5 heats give NumLowerFinals = 5 - 2 = 3.
        Dim LowerFinalSession As Integer = Comp.NumSessions + 1 + 1
        Comp.NumUpperFinals = 1
        Comp.B_FinalNum = 2
        Comp.NumLowerFinals = Comp.OssNumHeats(LowerFinalSession) - Comp.B_FinalNum
        Comp.OsxAdvancedRacesMode(LowerFinalSession) = True

      End If

    End If


    ' If response is set to "No" to overwritting information -- Ver 8.9.37
    '--------------------------------------------------------------------- 
    If UserResponse = Windows.Forms.DialogResult.Cancel Then
      MsgBox("No configuration was done. It can be done later.")
    End If

    ' In test mode, any result other than Yes, OK or Cancel is reported.
    If tpAutoTest Then
      If UserResponse <> DialogResult.Yes And
         UserResponse <> DialogResult.OK And
         UserResponse <> DialogResult.Cancel Then
        MsgBox("Internal Error! Invalid UserResponce = " & UserResponse)
      End If
    End If

    returnStatus = UserResponse

  End Sub

  Private Sub btn_ConfAddHeatInfo_Click(sender As Object, e As EventArgs) Handles btn_ConfAddHeatInfo.Click
    ProcessUserInputTimeArena()
  End Sub


  ''' <summary>
  ''' Copies the default and per-heat weekday, start time and arena into arrays and lets
  ''' frm_TimeArena edit them. On Yes or OK the same arrays are copied back into Comp, so the dialog
  ''' must write its edits into the arrays it was given.
  ''' </summary>
  Private Sub ProcessUserInputTimeArena()
    ' This Ver 8.9.42 (Stand alone function)
    ' Purpose: configure start weekday, start time and arena of the heats
    '---------------------------------------------

    Dim UserResponse As DialogResult = DialogResult.None
    Dim UserInvoked As Boolean = False
    Dim JustOpenedBefore As Boolean = False
    Dim JustClosedBefore As Boolean = False
    Dim CompetitionChangedBefore As Boolean = False
    Dim CompDetailChangedBefore As Boolean = False
    Dim caption As String
    Dim s, h As Integer

    Dim frmTimeArena As frm_TimeArena

    Dim WeekdayDefault(), ArenaDefault() As String
    Dim TimeDefault() As DateTime

      Dim WeekdayHeat(,) As String
      Dim TimeHeat(,) As DateTime
      Dim ArenaHeat(,) As String

      caption = "Configure Start Time and Arena"

      ' Defaults sit in one-element arrays so the dialog can change them and the changes are
      ' visible here afterwards.
      ReDim WeekdayDefault(0)
    WeekdayDefault(0) = Comp.DefaultStartWeekday
    ReDim TimeDefault(0)
    TimeDefault(0) = Comp.DefaultStartTime
    ' A default more than 110 years back, such as an unset DateTime, is replaced by now minus 100
    ' years. That value is inside the cut-off, so once saved it is kept on the next run.
    If TimeDefault(0).Year < (Now.Year - 110) Then TimeDefault(0) = Now.AddYears(-100)
    ReDim ArenaDefault(0)
    ArenaDefault(0) = Comp.DefaultArena

    ' Sized by the session total and MaxUsedHeats, so no session may have more heats than
    ' MaxUsedHeats; ProcessUserInputConfirmSemiAndFinals keeps it raised to fit.
    ReDim WeekdayHeat(Comp.TotNumSessions(), MaxUsedHeats)
    ReDim TimeHeat(Comp.TotNumSessions(), MaxUsedHeats)
    ReDim ArenaHeat(Comp.TotNumSessions(), MaxUsedHeats)

    For s = 1 To TotNumSessions
      For h = 1 To Comp.OssNumHeats(s)
        WeekdayHeat(s, h) = Comp.HeatStartWeekday(s, h)
        ' An unset DateTime (year 1) falls below this cut-off and is replaced by the start time of
        ' session 1, heat 1 (itself by the default, which the pickers' range takes).
        If Comp.HeatStartTime(s, h).Year < (Now.Year - 110) Then
          TimeHeat(s, h) = If(s = 1 And h = 1, TimeDefault(0), TimeHeat(1, 1))
        Else
          TimeHeat(s, h) = Comp.HeatStartTime(s, h)
        End If
        ArenaHeat(s, h) = Comp.HeatArena(s, h)
      Next
    Next

    frmTimeArena = New frm_TimeArena(WeekdayDefault, TimeDefault, ArenaDefault, WeekdayHeat, TimeHeat, ArenaHeat)
    UserResponse = frmTimeArena.ShowDialog()
    frmTimeArena.Dispose()

    ' Same confirmation step as in ProcessUserInputConfirmSemiAndFinals, sharing the spDisSaveMsg1
    ' switch.
    If UserResponse = Windows.Forms.DialogResult.OK Then
      If JustClosedBefore Then
      Else
        If spDisSaveMsg1 Then
          UserResponse = DialogResult.OK
        Else
          Dim blnTempVar(0) As Boolean
          ' Create an instance
          Dim NewSettingConfMessage As New frm_SaveConfirm2(Me.Name, "N/A", caption, blnTempVar)
          ' Output to Screen
          UserResponse = NewSettingConfMessage.ShowDialog()
          ' Destory the instance
          NewSettingConfMessage.Dispose()
          ' Assign checkbox
          If blnTempVar(0) Then spDisSaveMsg1 = True
        End If
      End If
    End If

    If JustClosedBefore And (UserResponse = DialogResult.OK) Then
      ' do nothing
    End If
    If JustClosedBefore And (UserResponse <> DialogResult.OK) Then
      If UserResponse = DialogResult.Yes Then
      End If
    End If

    ' If user reponse is en to save the CompDetailForm and wrote everything down
    If (UserResponse = DialogResult.Yes) Or (UserResponse = DialogResult.OK) Then
      ' Only a Yes or OK answer writes back and saves; Cancel leaves Comp and the file untouched.
      Comp.DefaultStartWeekday = WeekdayDefault(0)
      Comp.DefaultStartTime = TimeDefault(0)
      Comp.DefaultArena = ArenaDefault(0)

      For s = 1 To TotNumSessions
        For h = 1 To Comp.OssNumHeats(s)
          Comp.HeatStartWeekday(s, h) = WeekdayHeat(s, h)
          Comp.HeatStartTime(s, h) = TimeHeat(s, h)
          Comp.HeatArena(s, h) = ArenaHeat(s, h)
        Next
      Next

      WriteCompFile(sp_CompFileName)
    End If

    If JustClosedBefore And (UserResponse = DialogResult.Yes) Then
    End If

    If UserResponse = Windows.Forms.DialogResult.Cancel Then
    End If

    If tpAutoTest Then
      If UserResponse <> DialogResult.Yes And
         UserResponse <> DialogResult.OK And
         UserResponse <> DialogResult.Cancel Then
        MsgBox("Internal Error! Invalid UserResponce = " & UserResponse)
      End If
    End If
  End Sub

  Private Sub btn_OssSwitches_Click(sender As Object, e As EventArgs) Handles btn_OssSwitches.Click
    ' False, False: a user-driven change, not initialization, so changed switches are saved and
    ' not first-time applied.
    ConfigureOssSwitches(False, False)
  End Sub


  Private Sub ProcessUserInputOssSwitches()

  End Sub

  ''' <summary>
  ''' Sends the six switches to frm_OSSswitches as
  ''' "TotalsOnly,PosMode,CountBack,AutoUpload,AssistLiveStream,TestMode" and the session started
  ''' and closed states as a second string. It then calls the _Set method of each position whose
  ''' text differs after the dialog. parm2 and parm3 are passed on as chboxInitialize and firstTime.
  ''' </summary>
  Private Sub ConfigureOssSwitches(ByVal parm2 As Boolean, ByVal parm3 As Boolean)
    Dim SwitchRetrun() As String
    Dim SwitchInput() As String
    Dim ossSwitch As New frm_OSSswitches

    With ossSwitch
      .AccessibleName = CStr(Comp.TotalsOnly) + "," +
                        CStr(Comp.PosMode) + "," +
                        CStr(Comp.OSSCountBack) + "," +
                        CStr(Comp.OSSAutoUploadMode) + "," +
                        CStr(Comp.AssistLiveStream) + "," +
                        CStr(Comp.OSSTestMode)
    End With

    With ossSwitch
      .AccessibleDescription = CStr(Comp.SessionStarted(1)) + "," + CStr(Comp.SessionClosed(Comp.NumSessions))
    End With

    ' Snapshot taken before ShowDialog; the dialog result is not checked, so only differences in
    ' the returned string decide what changes.
    SwitchInput = ossSwitch.AccessibleName.Split(New [Char]() {","c})
    ossSwitch.ShowDialog()
    SwitchRetrun = ossSwitch.AccessibleName.Split(New [Char]() {","c})

    ' chk_TotalsOnly
    '---------------'
    If SwitchInput(0) <> SwitchRetrun(0) Then
      ' The flag must be armed first, because each _Set method returns at once when its flag is
      ' False.
      chbox_TotalsOnly_ExecuteCode = True
      chbox_TotalsOnly_Set(CBool(SwitchRetrun(0)), parm2, parm3)
    End If

    ' chk_PosMode
    '------------'
    If SwitchInput(1) <> SwitchRetrun(1) Then
      chbox_PosMode_ExecuteCode = True
      chbox_PosMode_Set(CBool(SwitchRetrun(1)), parm2, parm3)
    End If

    ' chk_OSSCountBack
    '----------------'
    If SwitchInput(2) <> SwitchRetrun(2) Then
      chbox_CountBack_ExecuteCode = True
      chbox_CountBack_Set(CBool(SwitchRetrun(2)), parm2, parm3)
    End If

    ' chk_AutoUploadCurHeat
    '----------------------'
    If SwitchInput(3) <> SwitchRetrun(3) Then
      chbox_AutoUploadCurHeat_ExecuteCode = True
      chbox_AutoUploadCurHeat_Set(CBool(SwitchRetrun(3)), parm2, parm3)
    End If

    ' chk_AssistLiveStream
    '--------------------'
    If SwitchInput(4) <> SwitchRetrun(4) Then
      chbox_AssistLiveStream_ExecuteCode = True
      chbox_AssistLiveStream_Set(CBool(SwitchRetrun(4)), parm2, parm3)
    End If

    ' chk_OSSTestMode
    '----------------'
    If SwitchInput(5) <> SwitchRetrun(5) Then
      chbox_OSSTestMode_ExecuteCode = True
      chbox_OSSTestMode_Set(CBool(SwitchRetrun(5)), parm2, parm3)
    End If

    ' Disposed last, after the returned string has been split.
    ossSwitch.Dispose()
  End Sub


#End Region

#Region "chbox_TotalsOnly"
  ''' <summary>
  ''' Arms the flag so that only a user click, not a Checked change made in code, gets past the
  ''' check in CheckedChanged.
  ''' </summary>
  Private Sub chbox_TotalsOnly_MouseDown(sender As Object, e As MouseEventArgs) Handles chbox_TotalsOnly.MouseDown
    chbox_TotalsOnly_ExecuteCode = True
  End Sub

  ''' <summary>
  ''' Clears the flag before reverting Checked, so the CheckedChanged raised by the revert exits at
  ''' once. The box keeps its old state until ConfigureOssSwitches applies the choice made in the
  ''' dialog.
  ''' </summary>
  Private Sub chbox_TotalsOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chbox_TotalsOnly.CheckedChanged
    If Not chbox_TotalsOnly_ExecuteCode Then Exit Sub

    chbox_TotalsOnly_ExecuteCode = False
    chbox_TotalsOnly.Checked = Not chbox_TotalsOnly.Checked

    ConfigureOssSwitches(False, False)
  End Sub

  ''' <summary>
  ''' Applies a new state to the box, restyles it, and saves the setting when it changed by user
  ''' action or on first-time initialization. A user change also reloads the displayed heat.
  ''' </summary>
  Private Sub chbox_TotalsOnly_Set(ByVal chboxNewState As Boolean,
                                  chboxInitialize As Boolean,
                                  Optional firstTime As Boolean = False)

    If Not chbox_TotalsOnly_ExecuteCode Then Exit Sub
    chbox_TotalsOnly_ExecuteCode = False

    Dim ChangeMade As Boolean
    ChangeMade = False
    If chbox_TotalsOnly.Checked <> chboxNewState Then
      ' Raises CheckedChanged again, which returns because the flag was cleared above.
      chbox_TotalsOnly.Checked = chboxNewState
      ChangeMade = True
    End If

    ' Outside initialization, a change made after sessions have started only shows a message; the
    ' change still goes ahead.
    If Not chboxInitialize AndAlso Comp.SessionsStarted Then _
      MsgBox("ERROR")

    ' the following can not go in the "if"
    If chboxNewState Then
      ' Bold italic red marks an active switch, regular gray an inactive one; styling runs even
      ' with no change so initialization styles the box.
      chbox_TotalsOnly.Font = New System.Drawing.Font(chbox_TotalsOnly.Font.FontFamily, chbox_TotalsOnly.Font.Size, FontStyle.Bold Or FontStyle.Italic)
      chbox_TotalsOnly.ForeColor = Color.Red

    Else
      chbox_TotalsOnly.Font = New System.Drawing.Font(chbox_TotalsOnly.Font.FontFamily, chbox_TotalsOnly.Font.Size, FontStyle.Regular)
      chbox_TotalsOnly.ForeColor = Color.Gray
    End If

    ' Saves on first-time initialization or on a real user change; a repeated initialization or an
    ' unchanged state writes nothing.
    If (chboxInitialize = True And firstTime = True) Or
                      (chboxInitialize = False And ChangeMade = True) Then
      ' The OssTRRE dictionary is cleared before the new TotalsOnly value is stored and saved.
      Comp.ClearDict("OssTRRE")
      Comp.TotalsOnly = chbox_TotalsOnly.Checked
      WriteCompFile(sp_CompFileName)
    End If

    If chboxInitialize = False And ChangeMade = True Then
      ' A user change redraws the current heat so its display follows the new setting.
      LoadHeat(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
    End If

  End Sub

#End Region

#Region "chbox_PosMode"
  Private Sub chbox_PosMode_MouseDown(sender As Object, e As EventArgs) Handles chbox_PosMode.MouseDown
    chbox_PosMode_ExecuteCode = True
  End Sub

  Private Sub chbox_PosMode_CheckedChanged(sender As Object, e As EventArgs) Handles chbox_PosMode.CheckedChanged
    If Not chbox_PosMode_ExecuteCode Then Exit Sub

    chbox_PosMode_ExecuteCode = False
    chbox_PosMode.Checked = Not chbox_PosMode.Checked

    ConfigureOssSwitches(False, False)
  End Sub

  Private Sub chbox_PosMode_Set(ByVal chboxNewState As Boolean,
                                chboxInitialize As Boolean,
                                Optional firstTime As Boolean = False)
    If Not chbox_PosMode_ExecuteCode Then Exit Sub
    chbox_PosMode_ExecuteCode = False

    Dim ChangeMade As Boolean
    ChangeMade = False
    If chbox_PosMode.Checked <> chboxNewState Then
      chbox_PosMode.Checked = chboxNewState
      ChangeMade = True
    End If
    ' the following can not go in the "if"
    If chboxNewState Then
      chbox_PosMode.Font = New System.Drawing.Font(chbox_PosMode.Font.FontFamily, chbox_PosMode.Font.Size, FontStyle.Bold Or FontStyle.Italic)
      chbox_PosMode.ForeColor = Color.Red
      CloseRaceButtonBackColor = Color.Black
      CloseRaceButtonForeColor = Color.Red
      CloseRaceButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, FontStyle.Bold)
    Else
      chbox_PosMode.Font = New System.Drawing.Font(chbox_PosMode.Font.FontFamily, chbox_PosMode.Font.Size, FontStyle.Regular)
      chbox_PosMode.ForeColor = Color.Gray
      CloseRaceButtonBackColor = Color.LightGray
      CloseRaceButtonForeColor = Color.Black
      CloseRaceButtonFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular)
    End If
    ' Skipped until btn_CloseRace exists; otherwise buttons 1 to PreparedOSSRaces take the new
    ' style.
    If Not IsNothing(btn_CloseRace) Then
      For i As Integer = 1 To PreparedOSSRaces
        btn_CloseRace(i).BackColor = CloseRaceButtonBackColor
        btn_CloseRace(i).ForeColor = CloseRaceButtonForeColor
        btn_CloseRace(i).Font = CloseRaceButtonFont
      Next
    End If

    ' Same save rule as the other switches: first-time initialization or a real user change.
    If (chboxInitialize = True And firstTime = True) Or
                      (chboxInitialize = False And ChangeMade = True) Then
      Comp.PosMode = chbox_PosMode.Checked
      WriteCompFile(sp_CompFileName)
    End If
  End Sub


#End Region

#Region "chbox_OSSCountBack"
  Private Sub chbox_CountBack_MouseDown(sender As Object, e As MouseEventArgs) Handles chbox_CountBack.MouseDown
    chbox_CountBack_ExecuteCode = True
  End Sub

  Private Sub chbox_CountBack_CheckedChanged(sender As Object, e As EventArgs) Handles chbox_CountBack.CheckedChanged
    If Not chbox_CountBack_ExecuteCode Then Exit Sub

    chbox_CountBack_ExecuteCode = False
    chbox_CountBack.Checked = Not chbox_CountBack.Checked
    ConfigureOssSwitches(False, False)
  End Sub

  Private Sub chbox_CountBack_Set(ByVal chboxNewState As Boolean,
                                  chboxInitialize As Boolean,
                                  Optional firstTime As Boolean = False)
    ' Same flag gate as the other _Set methods, so the call runs only when armed by
    ' ConfigureOssSwitches.
    If Not chbox_CountBack_ExecuteCode Then Exit Sub
    chbox_CountBack_ExecuteCode = False

    Dim ChangeMade As Boolean
    ChangeMade = False
    If chbox_CountBack.Checked <> chboxNewState Then
      chbox_CountBack.Checked = chboxNewState
      ChangeMade = True
    End If
    ' the following can not go in the "if"
    If chboxNewState Then
      chbox_CountBack.Font = New System.Drawing.Font(chbox_CountBack.Font.FontFamily, chbox_CountBack.Font.Size, FontStyle.Bold Or FontStyle.Italic)
      chbox_CountBack.ForeColor = Color.Red
    Else
      chbox_CountBack.Font = New System.Drawing.Font(chbox_CountBack.Font.FontFamily, chbox_CountBack.Font.Size, FontStyle.Regular)
      chbox_CountBack.ForeColor = Color.Gray
    End If
    ' Stores OSSCountBack and saves under the shared save rule.
    If (chboxInitialize = True And firstTime = True) Or
                      (chboxInitialize = False And ChangeMade = True) Then
      Comp.OSSCountBack = chbox_CountBack.Checked
      WriteCompFile(sp_CompFileName)
    End If
  End Sub

#End Region

#Region "chbox_OSSAutoUploadCurHeat"
  Private Sub chbox_AutoUploadCurHeat_MouseDown(sender As Object, e As EventArgs) Handles chbox_AutoUploadCurHeat.MouseDown
    chbox_AutoUploadCurHeat_ExecuteCode = True
  End Sub

  Private Sub chbox_AutoUploadCurHeat_CheckedChanged(sender As Object, e As EventArgs) Handles chbox_AutoUploadCurHeat.CheckedChanged
    If Not chbox_AutoUploadCurHeat_ExecuteCode Then Exit Sub

    chbox_AutoUploadCurHeat_ExecuteCode = False
    chbox_AutoUploadCurHeat.Checked = Not chbox_AutoUploadCurHeat.Checked
    ConfigureOssSwitches(False, False)
  End Sub

  Private Sub chbox_AutoUploadCurHeat_Set(ByVal chboxNewState As Boolean,
                                          chboxInitialize As Boolean,
                                          Optional firstTime As Boolean = False)
    ' Same flag gate, restyling and save rule as the other switches.
    If Not chbox_AutoUploadCurHeat_ExecuteCode Then Exit Sub
    chbox_AutoUploadCurHeat_ExecuteCode = False

    Dim ChangeMade As Boolean
    ChangeMade = False
    If chbox_AutoUploadCurHeat.Checked <> chboxNewState Then
      chbox_AutoUploadCurHeat.Checked = chboxNewState
      ChangeMade = True
    End If
    ' the following can not go in the "if"
    If chboxNewState Then
      chbox_AutoUploadCurHeat.Font = New System.Drawing.Font(chbox_AutoUploadCurHeat.Font.FontFamily, chbox_AutoUploadCurHeat.Font.Size, FontStyle.Bold Or FontStyle.Italic)
      chbox_AutoUploadCurHeat.ForeColor = Color.Red
    Else
      chbox_AutoUploadCurHeat.Font = New System.Drawing.Font(chbox_AutoUploadCurHeat.Font.FontFamily, chbox_AutoUploadCurHeat.Font.Size, FontStyle.Regular)
      chbox_AutoUploadCurHeat.ForeColor = Color.Gray
    End If

    If (chboxInitialize = True And firstTime = True) Or
                      (chboxInitialize = False And ChangeMade = True) Then
      ' Stores OSSAutoUploadMode and saves under the shared save rule.
      Comp.OSSAutoUploadMode = chbox_AutoUploadCurHeat.Checked
      WriteCompFile(sp_CompFileName)
    End If
  End Sub

#End Region

#Region "chbox_AssistLiveStream"
  Private Sub chbox_AssistLiveStream_MouseDown(sender As Object, e As MouseEventArgs) Handles chbox_AssistLiveStream.MouseDown
    chbox_AssistLiveStream_ExecuteCode = True
  End Sub

  Private Sub chbox_AssistLiveStream_CheckedChanged(sender As Object, e As EventArgs) Handles chbox_AssistLiveStream.CheckedChanged
    If Not chbox_AssistLiveStream_ExecuteCode Then Exit Sub

    chbox_AssistLiveStream_ExecuteCode = False
    chbox_AssistLiveStream.Checked = Not chbox_AssistLiveStream.Checked
    ConfigureOssSwitches(False, False)
  End Sub

  Private Sub chbox_AssistLiveStream_Set(ByVal chboxNewState As Boolean,
                                      chboxInitialize As Boolean,
                                      Optional firstTime As Boolean = False)
    ' Same flag gate and restyling as the other switches.
    If Not chbox_AssistLiveStream_ExecuteCode Then Exit Sub
    chbox_AssistLiveStream_ExecuteCode = False

    Dim ChangeMade As Boolean
    ChangeMade = False
    If chbox_AssistLiveStream.Checked <> chboxNewState Then
      chbox_AssistLiveStream.Checked = chboxNewState
      ChangeMade = True
    End If
    ' the following can not go in the "if"
    If chboxNewState Then
      chbox_AssistLiveStream.Font = New System.Drawing.Font(chbox_AssistLiveStream.Font.FontFamily, chbox_AssistLiveStream.Font.Size, FontStyle.Bold Or FontStyle.Italic)
      chbox_AssistLiveStream.ForeColor = Color.Red
    Else
      chbox_AssistLiveStream.Font = New System.Drawing.Font(chbox_AssistLiveStream.Font.FontFamily, chbox_AssistLiveStream.Font.Size, FontStyle.Regular)
      chbox_AssistLiveStream.ForeColor = Color.Gray
    End If
    If (chboxInitialize = True And firstTime = True) Or
                      (chboxInitialize = False And ChangeMade = True) Then
      Comp.AssistLiveStream = chbox_AssistLiveStream.Checked
      ' Under the same save rule, UploadLiveStream1 runs with the new setting before the file is
      ' written, including on first-time initialization.
      UploadLiveStream1()
      WriteCompFile(sp_CompFileName)
    End If
  End Sub

#End Region

End Class
