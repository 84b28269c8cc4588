Imports System.Reflection
Imports System.Windows.Forms
Imports OfficeOpenXml
Imports BralaRa
Imports BralaRa.M3b

<FinalizedFirst>
Public Class ScoreSheetTests

    ''' <summary>
    ''' A team competition of 2 sessions and 1 final, 4 teams in 1 heat (semi: 8 teams in 2 heats
    ''' and a semi-final), 2 races a session, saved
    ''' the way the Competition, Races, Teams and Draw screens save it; the program started on an
    ''' empty data folder.
    ''' </summary>
    Public Shared Sub MakeCompWithDraw(Optional semi As Boolean = False)
        M12.spAppData = TempFolder()
        M12.GP_PrintFolder_FD = M12.spAppData & "\Prints\" : M12.GP_BackupFolder_FD = M12.spAppData & "\Backup\"
        M12.spInstalledFolder = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "\"
        Dialogs.Answered(Sub() M1.StartUp())
        Comp.ClearComp460x()
        M12.sp_CompID = "Comp20250401120000000"
        M12.sp_CompFileName = M12.sp_CompID & "_Spring Cup_Arena_2025"
        Comp.StartDate = Date.Today : Comp.EndDate = Date.Today
        Comp.ID = M12.sp_CompID : Comp.Name = "Spring Cup" : Comp.Location = "Arena" : Comp.Duration = "2025"
        Comp.Type = "Team" : Comp.NumSessions = 2 : Comp.NumSemiFinals = If(semi, 1, 0) : Comp.NumFinals = 1
        Comp.RaceType = "Int" : Comp.MaxNumRaces = 2 : Comp.NumTBRaces = 1 : Comp.TB_Race(1) = "Flag Race"
        For s = 1 To 3 + Comp.NumSemiFinals
            Comp.NumRaces(s) = 2
            Comp.RaceName(s, 1) = "Flag Race" : Comp.RaceName(s, 2) = "Founders Race"
        Next
        Dim names = {"Alpha", "Bravo", "Charlie", "Delta", "Echo", "Foxtrot", "Golf", "Hotel"}
        For u = 1 To If(semi, 8, 4)
            Comp.AddNewUniqueUnitID("u" & u)
            Comp.UnitName("u" & u) = names(u - 1)
        Next
        ' each session's heats, each heat's units by number in line order
        Dim draw = If(semi, {"1234 5678", "1256 3478"}, {"1234", "4321"})
        Comp.DrawMode = "NormalDraw" : Comp.MaxNumLines = 4
        For s = 1 To 2
            Dim heats = draw(s - 1).Split(" "c)
            Comp.NumHeats(s) = heats.Length
            For h = 1 To heats.Length
                Comp.NumLines(s, h) = 4
                For l = 1 To 4
                    Comp.Draw(s, h, l) = "u" & heats(h - 1)(l - 1)
                Next
            Next
        Next
        For f = 1 To 4
            Comp.FormIsSaved(f) = True : Comp.FormHasMandentoryData(1, f) = True
        Next
        M3.WriteCompFile(M12.sp_CompFileName)
    End Sub

    ''' <summary>The main window as Sub Main makes it, with the competition opened from File > Open Competition.</summary>
    Public Shared Sub MakeMainWindow()
        M11.F0 = New frm_Start
        M11.MyMdiClient = M11.F0.Controls.OfType(Of MdiClient)().First()
        M11.F0.Show()
        Dim openComp = CType(GetType(frm_Start).GetProperty("tsmi_File_OpenComp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(M11.F0), ToolStripMenuItem)
        AnsweredOK(Sub() openComp.PerformClick())
    End Sub

    ''' <summary>
    ''' Like Dialogs.Answered, but a window with an enabled OK (or Yes - Save) button gets it clicked,
    ''' as a user accepting each step does; other windows but the main window are closed. Empty
    ''' text boxes get the typed text first (an input box's answer), and prepare sees each window
    ''' before it is answered.
    ''' </summary>
    Public Shared Function AnsweredOK(action As Action, Optional typed As String = Nothing, Optional prepare As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim clicked As New HashSet(Of Form)
        Dim waited As New Dictionary(Of Form, DateTime)
        ' The checks are posted to the program's thread from a thread-pool timer: a Windows Forms
        ' timer under Mono does not tick again while its Tick waits in a message box, and it stops
        ' for good when a Tick throws. A check not run within a second is posted again.
        FinalizedFirstAttribute.Finalized()
        Dim finished = False
        Dim posted = DateTime.MinValue
        Dim answerer As New Control With {.Visible = False}
        Dim handle = answerer.Handle                 'its invokes need a window
        Dim check = Sub()
                        posted = DateTime.MinValue
                        If finished Then Return
                        ' Only the topmost window: the others wait under its modal loop.
                        Dim f As Form = Nothing
                        Try
                            f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) Not TypeOf x Is frm_Start AndAlso Not x.IsMdiChild)
                        Catch ex As InvalidOperationException       'a window of another thread opened or closed
                        End Try
                        If f Is Nothing OrElse f.IsDisposed Then Return
                        If Not waited.ContainsKey(f) Then waited(f) = DateTime.UtcNow
                        If (DateTime.UtcNow - waited(f)).TotalMilliseconds < 100 Then Return     'a new window fills its lists in Load/Shown first
                        Dim ok = AllControls(f).OfType(Of Button).FirstOrDefault(Function(b) b.Enabled AndAlso b.Visible AndAlso (b.Text = "OK" OrElse b.Text = "Print" OrElse b.Text.StartsWith("Yes")))
                        seen.Add(f.Text & ": " & String.Join(" ", AllControls(f).Select(Function(c) c.Text)))
                        For Each lb In AllControls(f).OfType(Of ListBox).Where(Function(x) x.SelectedIndex < 0 AndAlso x.Items.Count > 0)
                            lb.SelectedIndex = 0
                        Next
                        If typed IsNot Nothing Then
                            For Each tb In AllControls(f).OfType(Of TextBox).Where(Function(x) x.Enabled AndAlso Not x.ReadOnly AndAlso x.Text = "")
                                tb.Text = typed
                            Next
                        End If
                        If prepare IsNot Nothing Then prepare(f)
                        If ok IsNot Nothing AndAlso clicked.Add(f) Then ok.PerformClick() Else f.Close()
                    End Sub
        Dim t As New Threading.Timer(Sub(state)
                                         If finished OrElse (DateTime.UtcNow - posted).TotalMilliseconds < 1000 Then Return
                                         posted = DateTime.UtcNow
                                         Try
                                             answerer.BeginInvoke(check)
                                         Catch ex As Exception                      'the helper has just ended
                                         End Try
                                     End Sub, Nothing, 50, 50)
        Try
            action()
        Finally
            finished = True
            t.Dispose()
            answerer.Dispose()
        End Try
        Return seen
    End Function

    Private Shared Function Member(o As Object, name As String) As Object
        Const flags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
        Dim fi = o.GetType().GetField(name, flags)
        Return If(fi IsNot Nothing, fi.GetValue(o), o.GetType().GetProperty(name, flags).GetValue(o))
    End Function

    ''' <summary>Runs a private handler of a form as its button or box would.</summary>
    Public Shared Sub Handle(o As Object, handler As String, sender As Object)
        o.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(o, {sender, EventArgs.Empty})
    End Sub

    ''' <summary>Points per session, race and line as the referee gives them (line order of each heat).</summary>
    Private Shared ReadOnly Points As Integer()()() = {
        Nothing,
        New Integer()() {Nothing, New Integer() {0, 4, 3, 2, 1}, New Integer() {0, 4, 3, 2, 1}},
        New Integer()() {Nothing, New Integer() {0, 1, 2, 4, 3}, New Integer() {0, 1, 2, 3, 4}},
        New Integer()() {Nothing, New Integer() {0, 3, 4, 2, 1}, New Integer() {0, 4, 2, 3, 1}}}

    ''' <summary>Types one race's points into the score sheet, box by box (-1 leaves it empty), and clicks its Close Race.</summary>
    Public Shared Sub EnterRace(oss As frm_OSS, r As Integer, pts As Integer())
        Dim boxes = CType(Member(oss, "tbox_RRE"), TextBox(,))
        For l = 1 To 4
            Handle(oss, "Handler_tbox_RRE_GotFocus", boxes(r, l))
            boxes(r, l).Text = If(pts(l) < 0, "", CStr(pts(l)))
            Handle(oss, "Handler_tbox_RRE_LostFocus", boxes(r, l))
        Next
        CType(Member(oss, "btn_CloseRace"), Button())(r).PerformClick()
    End Sub

    ''' <summary>Plays sessions 1..last: opens the heat (the final by its Open button), enters both races, closes the heat typing 'CLOSE'.</summary>
    Public Shared Sub PlaySessions(oss As frm_OSS, last As Integer)
        For s = 1 To last
            Dim sess = s
            AnsweredOK(Sub()
                           Handle(oss, "Handler_btn_Session_Click", New Button With {.Name = CStr(sess)})
                           If sess = 3 Then CType(Member(oss, "btn_OpenHeat"), Button).PerformClick()
                           EnterRace(oss, 1, Points(sess)(1))
                           EnterRace(oss, 2, Points(sess)(2))
                           CType(Member(oss, "btn_CloseHeat"), Button).PerformClick()
                       End Sub, "CLOSE")
        Next
    End Sub

    Public Shared Function OpenScoreSheets(Optional semi As Boolean = False) As frm_OSS
        MakeCompWithDraw(semi)
        MakeMainWindow()
        AnsweredOK(Sub() M11.F0.MainMenuStrip.Items.Find("M5", True)(0).PerformClick())
        Return CType(M11.Frm(1, 5), frm_OSS)
    End Function

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    <Fact>
    Public Sub OpeningTheScoreSheetsTakesTheDrawAndTheRacesIntoTheScoreSheets()
        MakeCompWithDraw()
        MakeMainWindow()
        AnsweredOK(Sub() M11.F0.MainMenuStrip.Items.Find("M5", True)(0).PerformClick())
        Dim saved = File.ReadAllLines(M12.spCompFolder & M12.sp_CompFileName)
        M11.F0.Close()

        Assert.Contains("OssDraw, Key=2.1.1, Value=u4", saved)
        Assert.Contains("OsxRaces, Key=1.1.2, Value=Founders Race", saved)
        Assert.Contains("OssNumLines, Key=1.1, Value=4", saved)
    End Sub

    <Fact>
    Public Sub PlayedToTheFinalAllResultsGoToExcel()
        Dim oss = OpenScoreSheets()
        PlaySessions(oss, 3)
        AnsweredOK(Sub() Handle(oss, "btn_PrintAllResultsExcel_Click", Nothing))
        Dim workbook = M12.spFullPrintFolderName.Replace("\", "/") & "Race Results.xlsx"
        M11.F0.Close()

        Using xl As New ExcelPackage(New FileInfo(workbook))
            Dim s2 = xl.Workbook.Worksheets(2)
            Assert.Equal("Session 2, Heat 1", s2.Cells("B10").Text)
            Assert.Equal("Alpha", s2.Cells("B16").Text)
            Assert.Equal("15", s2.Cells("I16").Text)
            Dim final = xl.Workbook.Worksheets(3)
            Assert.Equal("Alpha", final.Cells("B13").Text)
            Assert.Equal("7", final.Cells("G13").Text)
            Assert.Equal("1", final.Cells("H13").Text)
        End Using
    End Sub

    ''' <summary>
    ''' A print folder that cannot be made (a file stands in its path): the Excel export stops and
    ''' the session print made before it is left as it was.
    ''' </summary>
    <Fact>
    Public Sub AnExcelExportToAFolderThatCannotBeMadeLeavesTheEarlierPrint()
        Dim oss = OpenScoreSheets()
        PlaySessions(oss, 2)
        AnsweredOK(Sub() Handle(oss, "btn_PrintSession2_Click", Nothing))
        Dim pdf = M12.spFullPrintFolderName.Replace("\", "/") & "Results Session 2.pdf"
        Dim printed = File.ReadAllBytes(pdf)
        M12.spFullPrintFolderName = pdf & "\Excel\"
        AnsweredOK(Sub() Handle(oss, "btn_PrintAllResultsExcel_Click", Nothing))
        M11.F0.Close()

        Assert.Equal(printed, File.ReadAllBytes(pdf))
    End Sub

    <Fact>
    Public Sub ClosingAHeatWithAutoUploadSendsTheResultsToTheFtpServer()
        Dim oss = OpenScoreSheets()
        Dim served = TempFolder()
        Using ftp = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p 2121 -w -d " & served) With {.UseShellExecute = False})
            Try
                Threading.Thread.Sleep(1500)
                ' as File > Start-up Parameters saves them
                M12.spFtpPublicPath = "ftp://127.0.0.1:2121/" : M12.GP_Country = "Norway"
                AnsweredOK(Sub() Handle(oss, "btn_OssSwitches_Click", Nothing),
                           prepare:=Sub(f) If TypeOf f Is frm_OSSswitches Then CType(f.Controls.Find("chbox_AutoUploadCurHeat", True)(0), CheckBox).Checked = True)
                PlaySessions(oss, 1)
                Dim folder = Path.Combine(served, "Norway", M12.sp_CompID)
                Dim waited = Stopwatch.StartNew()
                While waited.ElapsedMilliseconds < 15000 AndAlso Not (File.Exists(Path.Combine(folder, "DetailedResults.txt")) AndAlso File.Exists(Path.Combine(folder, "LastHeat.txt")))
                    Application.DoEvents() : Threading.Thread.Sleep(50)
                End While
                Threading.Thread.Sleep(300)
                M11.F0.Close()

                Dim detailed = File.ReadAllLines(Path.Combine(folder, "DetailedResults.txt"))
                Assert.Contains("Session 1", detailed)
                Assert.Equal({"Alpha", "Bravo", "Charlie", "Delta", "4", "3", "2", "1"}, detailed.SkipWhile(Function(x) x <> "Alpha").Take(8))
                Assert.Contains("Flag Race", File.ReadAllLines(Path.Combine(folder, "LastHeat.txt")))
            Finally
                ftp.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SessionSummaryPrintShowsTheCarriedForwardAndGrandTotals()
        Dim oss = OpenScoreSheets()
        PlaySessions(oss, 2)
        AnsweredOK(Sub() Handle(oss, "btn_PrintSession2_Click", Nothing))
        Dim pdf = M12.spFullPrintFolderName.Replace("\", "/") & "Results Session 2.pdf"
        M11.F0.Close()

        Dim p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Assert.Matches("1\)\s+Alpha\s+7\s+8\s+15", text)
        Assert.Matches("4\)\s+Delta\s+2\s+2\s+4", text)
    End Sub

    ''' <summary>
    ''' Score Sheet Corrections > Points, each step answered as a user does: line 4's first race of
    ''' the given session from 1 to 0, saved, closed.
    ''' </summary>
    Private Shared Function CorrectPoint(oss As frm_OSS, session As Integer) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) Not TypeOf x Is frm_Start AndAlso Not x.IsMdiChild)
                               If f Is Nothing OrElse "done".Equals(f.Tag) Then Return
                               f.Tag = "done"
                               seen.Add(f.Text)
                               Dim click = Sub(b As Object) f.BeginInvoke(New Action(AddressOf CType(b, Button).PerformClick))
                               If TypeOf f Is frm_ChOss0 Then
                                   click(Member(f, "btn_ChangePoints"))
                               ElseIf TypeOf f Is frm_ChOss3 Then
                                   f.BeginInvoke(New Action(Sub()
                                                                Handle(f, "Handler_btn_Session_Click", CType(Member(f, "btn_Session"), Button())(session))
                                                                Handle(f, "Handler_tbox_RRE_Click", CType(Member(f, "tbox_RRE"), TextBox(,))(1, 4))
                                                                CType(Member(f, "btn_Save"), Button).PerformClick()
                                                                CType(Member(f, "btn_Close"), Button).PerformClick()
                                                            End Sub))
                               ElseIf TypeOf f Is frm_ChOss3Upd Then
                                   f.Controls.OfType(Of M9.NumbersOnlyTextBox).First().Text = "0"
                                   click(Member(f, "btn_OK"))
                               Else
                                   Dim ok = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "OK" OrElse b.Text.StartsWith("Yes"))
                                   If ok IsNot Nothing Then click(ok) Else f.Close()
                               End If
                           End Sub
        t.Start()
        Try
            Handle(oss, "btn_ScoreSheetCorrections_Click", Nothing)
        Finally
            t.Stop()
        End Try
        Return seen
    End Function

    <Fact>
    Public Sub ACorrectedFinalPointComesBackInTheScoreSheets()
        Dim oss = OpenScoreSheets()
        PlaySessions(oss, 3)
        CorrectPoint(oss, 3)
        Dim saved = File.ReadAllLines(M12.spCompFolder & M12.sp_CompFileName)
        Dim point = M3b.Comp.OssRRE(3, 1, 1, 4), total = M3b.Comp.OssTotal(3, 1, 4)
        M11.F0.Close()

        Assert.Equal("0", point)
        Assert.Equal("1", total)
        Assert.Contains("OssRRE, Key=u4.3.1, Value=0", saved)
    End Sub

    <Fact>
    Public Sub SessionPointsCannotBeCorrectedOnceTheFinalHasStarted()
        Dim oss = OpenScoreSheets()
        PlaySessions(oss, 3)
        Dim seen = CorrectPoint(oss, 1)
        Dim point = M3b.Comp.OssRRE(1, 1, 1, 4)
        M11.F0.Close()

        Assert.Contains(seen, Function(x) x.StartsWith("This Function is Disabled"))
        Assert.Equal("1", point)
    End Sub

    <Fact>
    Public Sub ARaceWithAnEmptyBoxIsNotClosed()
        Dim oss = OpenScoreSheets()
        Dim seen = AnsweredOK(Sub()
                                  Handle(oss, "Handler_btn_Session_Click", New Button With {.Name = "1"})
                                  EnterRace(oss, 1, New Integer() {0, 4, 3, -1, 1})
                              End Sub)
        Dim status = M3b.Comp.OssRS(1, 1, 1)
        M11.F0.Close()

        Assert.Contains(seen, Function(x) x.StartsWith("Points are missing."))
        Assert.NotEqual(M14.RaceStatus.Closed, status)
    End Sub

    ''' <summary>
    ''' Plays heats of the semi-final competition as a user does (semi-final and final heats opened
    ''' by their Open button): each entry is the heat, then each race's points in line order.
    ''' </summary>
    Private Shared Sub PlayHeats(oss As frm_OSS, ParamArray played() As String)
        For Each heat In played
            Dim p = heat.Split(" "c)
            Dim pts = Function(i As Integer) ("0" & p(i)).Select(Function(c) CInt(CStr(c))).ToArray()
            AnsweredOK(Sub()
                           Handle(oss, "Handler_btn_Heat_Click", New Button With {.Name = p(0)})
                           If p(0) > "3" Then CType(Member(oss, "btn_OpenHeat"), Button).PerformClick()
                           EnterRace(oss, 1, pts(1))
                           EnterRace(oss, 2, pts(2))
                           CType(Member(oss, "btn_CloseHeat"), Button).PerformClick()
                       End Sub, "CLOSE")
        Next
    End Sub

    ''' <summary>The sessions of the semi-final competition: Alpha 14, Bravo 13, Echo 12, Charlie 11, Foxtrot 9, Delta 8, Golf 7, Hotel 6.</summary>
    Private Shared ReadOnly SemiSessions As String() = {"1.1 4321 4312", "1.2 4321 3421", "2.1 4321 2431", "2.2 4321 4213"}

    ''' <summary>
    ''' A semi-final competition played to the final; closed, opened again, the semi-final's result
    ''' is printed.
    ''' </summary>
    <Fact>
    Public Sub TheSemiFinalsBestMakeTheFinalAndComeBackWhenReopened()
        Dim oss = OpenScoreSheets(True)
        PlayHeats(oss, SemiSessions.Concat({"3.1 4321 2413", "3.2 4321 4213", "4.1 2413 1432"}).ToArray())
        Dim semi = Enumerable.Range(1, 4).Select(Function(l) Comp.OssDraw(3, 1, l)).ToArray()
        Dim final = Enumerable.Range(1, 4).Select(Function(l) Comp.OssDraw(4, 1, l)).ToArray()
        M11.F0.Close()
        MakeMainWindow()
        AnsweredOK(Sub() M11.F0.MainMenuStrip.Items.Find("M5", True)(0).PerformClick())
        oss = CType(M11.Frm(1, 5), frm_OSS)
        Dim shown = CType(Member(oss, "gbox_PrintPreRes"), GroupBox).Controls.OfType(Of Label).Where(Function(x) x.Visible).Select(Function(x) x.Text).ToArray()
        AnsweredOK(Sub() Handle(oss, "btn_PrintSemiFinal_Click", Nothing))
        Dim winner = Comp.OssPos(4, 1, 2)
        Dim pdf = M12.spFullPrintFolderName.Replace("\", "/") & "Results SemiFinals.pdf"
        M11.F0.Close()

        Assert.Equal({"u1", "u5", "u6", "u7"}, semi)
        Assert.Equal({"u2", "u5", "u1", "u3"}, final)
        Assert.Equal("1", winner)
        Assert.Equal({"Session 1", "Session 2", "Semi-Final", "Final"}, shown)
        Dim pt = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Assert.Matches("1\)\s+Bravo\s+8\s+2\)\s+Echo\s+7\s+3\)\s+Alpha\s+6\s+4\)\s+Charlie\s+5", pt.StandardOutput.ReadToEnd())
    End Sub

    ''' <summary>
    ''' Charlie, Delta, Hotel (semi-final 2) and Golf (semi-final 1) tie on 4 points for the last
    ''' line of the final: the tie-break before the final holds that line, also after the
    ''' competition is closed and opened again, until its group is closed with the places chosen;
    ''' then the group's first takes it.
    ''' </summary>
    <Fact>
    Public Sub ATieForTheLastFinalLineIsDecidedByTheTieBreakBeforeTheFinal()
        Dim oss = OpenScoreSheets(True)
        PlayHeats(oss, SemiSessions.Concat({"3.1 4321 2413", "3.2 4321 4123"}).ToArray())
        Dim held = Comp.OssDraw(4, 1, 4)
        M11.F0.Close()
        MakeMainWindow()
        AnsweredOK(Sub() M11.F0.MainMenuStrip.Items.Find("M5", True)(0).PerformClick())
        oss = CType(M11.Frm(1, 5), frm_OSS)
        AnsweredOK(Sub()
                       Handle(oss, "Handler_btn_TBSemiFinal_Click", Nothing)
                       Dim places = CType(Member(oss, "cbox_TB_Pos"), ComboBox(,,))
                       For k = 1 To 4
                           Handle(oss, "Handler_cbox_TieBreakPosition_GotFocus", places(2, 1, k))
                           places(2, 1, k).SelectedIndex = 5 - k
                           Handle(oss, "Handler_cbox_TieBreakPosition_LostFocus", places(2, 1, k))
                       Next
                       CType(Member(oss, "btn_TieBreakOK2"), Button(,))(2, 1).PerformClick()
                   End Sub, "CLOSE")
        Dim decided = Comp.OssDraw(4, 1, 4)
        M11.F0.Close()

        Assert.Equal("uTB", held)
        Assert.Equal("u8", decided)
    End Sub

    ''' <summary>
    ''' The same tie: Close this TB group with the places empty is refused; the places are then
    ''' chosen box by box as a mouse click makes each box the active one, and the group closes with
    ''' them (the places were not stored: the box never got the keyboard focus back after the
    ''' message box, and closing ended the program).
    ''' </summary>
    <Fact>
    Public Sub TieBreakPlacesChosenAfterARefusedCloseCloseTheGroup()
        Dim oss = OpenScoreSheets(True)
        PlayHeats(oss, SemiSessions.Concat({"3.1 4321 2413", "3.2 4321 4123"}).ToArray())
        AnsweredOK(Sub()
                       Handle(oss, "Handler_btn_TBSemiFinal_Click", Nothing)
                       Dim places = CType(Member(oss, "cbox_TB_Pos"), ComboBox(,,))
                       Dim close = CType(Member(oss, "btn_TieBreakOK2"), Button(,))(2, 1)
                       close.PerformClick()
                       For k = 1 To 4
                           places(2, 1, k).Select()
                           places(2, 1, k).SelectedIndex = 5 - k
                       Next
                       close.PerformClick()
                   End Sub, "CLOSE")
        Dim decided = Comp.OssDraw(4, 1, 4)
        M11.F0.Close()

        Assert.Equal("u8", decided)
    End Sub

    ''' <summary>
    ''' A final with a tie for first (Alpha and Bravo on 7): Close this Final with the TieBreak
    ''' places empty is refused; the places are then picked box by box as a mouse click makes each
    ''' box the active one, and the final closes with them (the picks were not stored after the
    ''' message box, so the close was refused again).
    ''' </summary>
    <Fact>
    Public Sub FinalTieBreakPlacesPickedAfterARefusedCloseCloseTheFinal()
        Dim oss = OpenScoreSheets()
        PlaySessions(oss, 2)
        Dim seen = AnsweredOK(Sub()
                                  Handle(oss, "Handler_btn_Session_Click", New Button With {.Name = "3"})
                                  CType(Member(oss, "btn_OpenHeat"), Button).PerformClick()
                                  EnterRace(oss, 1, {0, 4, 3, 2, 1})
                                  EnterRace(oss, 2, {0, 3, 4, 2, 1})
                                  Dim close = CType(Member(oss, "btn_CloseHeat"), Button)
                                  close.PerformClick()
                                  Dim places = CType(Member(oss, "cbox_TBeF"), ComboBox())
                                  For l = 1 To 2
                                      places(l).Select()
                                      places(l).SelectedIndex = l
                                  Next
                                  close.PerformClick()
                              End Sub, "CLOSE")
        Dim status = Comp.OssHS(3, 1)
        Dim place = Comp.TBeFPos(1, 2)
        M11.F0.Close()

        Assert.Contains(seen, Function(x) x.StartsWith("Close not Possible (TBeF)"))
        Assert.Equal("2", place)
        Assert.Equal(M14.HeatStatus.Closed, status)
    End Sub

End Class
