Imports System.Windows.Forms
Imports BralaRa

''' <summary>
''' The Draw menu (slot 4) on a competition of 7 riders in 2 sessions of 2 heats, set up as the
''' Competition, Races and Riders screens leave it, with one draw in the Draw Library.
''' </summary>
<FinalizedFirst>
Public Class DrawTests

    ''' <summary>
    ''' Seven riders, already in alphabetical order, so a sorted list of seated names can be
    ''' compared with Names directly; the name at index n-1 is rider number n of the library draw.
    ''' </summary>
    Private Shared ReadOnly Names() As String = {"Anna Berg", "Bo Dahl", "Cleo Fry", "Dag Holm", "Eva Lund", "Finn Moe", "Gry Nes"}
    ''' <summary>
    ''' The competition file name; FindFileName must give it back from the path the Competitions
    ''' folder lists.
    ''' </summary>
    Private Const CompFile As String = "Comp20261214144835976_Draw Regatta_Lakeside_20261214.dat"

    ''' <summary>
    ''' Builds an Individual competition of 2 sessions with the Bending and Flag races, 7 units and
    ''' screens 1 to 3 flagged as saved, and writes one library draw; the draw is not yet taken into
    ''' the competition.
    ''' </summary>
    Private Shared Sub MakeCompetition()
        M12.spAppData = TempFolder()
        M12.spInstalledFolder = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "\"
        Dialogs.Answered(Sub() M1.StartUp())
        M11.F0 = New frm_Start
        M3b.Comp.ClearComp460x()
        M3b.Comp.Name = "Draw Regatta"
        M3b.Comp.Location = "Lakeside"
        M3b.Comp.Duration = "14 December 2026"
        M3b.Comp.Type = "Ind"
        M3b.Comp.NumSessions = 2
        M3b.Comp.RaceType = "Int"
        For s As Integer = 1 To 2
            M3b.Comp.NumRaces(s) = 2
            M3b.Comp.RaceName(s, 1) = "Bending"
            M3b.Comp.RaceName(s, 2) = "Flag"
        Next
        For Each n As String In Names
            Dim id As String = M3b.Comp.NextFreeUnitID()
            M3b.Comp.AddNewUniqueUnitID(id)
            M3b.Comp.UnitName(id) = n
        Next
        For f As Integer = 1 To 3
            M3b.Comp.FormIsSaved(f) = True
            M3b.Comp.FormHasMandentoryData(1, f) = True
        Next
        M12.sp_CompFileName = CompFile
        ' Prints go to a Prints folder inside the temporary data folder, ending in the backslash
        ' that file names are appended to.
        M12.spFullPrintFolderName = Path.Combine(M12.spAppData, "Prints") & "\"
        ' the draw as the Draw Library holds it: S1 = 1 2 3 4 / 5 6 7, S2 = 7 5 1 3 / 2 4 6
        File.WriteAllLines(M12.spDrawsFolder & "High Quality Draw 1 (2 02 007 1000).dat",
                           "461 7 2 2 4 3 1 2 3 4 5 6 7 7 5 1 3 2 4 6".Split(" "c))
    End Sub

    ''' <summary>The draw as frm_Draw copies a chosen library draw into the competition.</summary>
    Private Shared Sub TakeLibraryDraw()
        ' The saved draw is read into M13.SD and then copied line by line; MaxNumLines comes from
        ' heat 1, which in this file has 4 lines to heat 2's 3.
        M3.ReadSavedDrawFile9(M13.SD, M12.spDrawsFolder & "High Quality Draw 1 (2 02 007 1000).dat")
        M3b.Comp.DrawMode = "NormalDraw"
        M3b.Comp.MaxNumLines = M13.SD.NumLines(1)
        For s As Integer = 1 To 2
            M3b.Comp.NumHeats(s) = M13.SD.NumHeats
            For h As Integer = 1 To M13.SD.NumHeats
                M3b.Comp.NumLines(s, h) = M13.SD.NumLines(h)
                For l As Integer = 1 To M13.SD.NumLines(h)
                    M3b.Comp.Draw(s, h, l) = M3b.Comp.UnitIdFromIndex(M13.SD.Draw(s, h, l), 1)
                Next
            Next
        Next
        ' Flags form 4, the Draw screen, as saved.
        M3b.Comp.FormIsSaved(4) = True
    End Sub

    Private Shared Function AllTexts(c As Control) As String
        ' Recursively joins the Text of a control and all its descendants with spaces, so one
        ' Contains can search everything a form shows.
        Return c.Text & " " & String.Join(" ", c.Controls.Cast(Of Control).Select(Function(x) AllTexts(x)))
    End Function

    ''' <summary>
    ''' Designer controls and event handlers are non-public instance members, reached here through
    ''' reflection.
    ''' </summary>
    Private Shared ReadOnly Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ''' <summary>The Draw screen as The Draw menu opens it on the competition as saved.</summary>
    Private Shared Function OpenDrawScreen() As frm_Draw
        ' The competition is written first because the Draw screen opens on the competition as
        ' saved; menu item M4 is then clicked, and the form left in slot (1, 4) is returned.
        M3.WriteCompFile(M12.sp_CompFileName)
        M11.F0 = New frm_Start
        M11.MyMdiClient = M11.F0.Controls.OfType(Of MdiClient)().First()
        M11.F0.Show()
        M12.sp_ActiveFormNum = 0
        M11.F0.UpdateMainMenuItems9()
        M11.F0.MainMenuStrip.Items.Find("M4", True)(0).PerformClick()
        Return CType(M11.Frm(1, 4), frm_Draw)
    End Function

    Private Shared Function Ctl(Of T As Control)(f As frm_Draw, name As String) As T
        ' Controls declared WithEvents are properties in Visual Basic, so the control is read with
        ' GetProperty rather than GetField.
        Return CType(GetType(frm_Draw).GetProperty(name, Hidden).GetValue(f), T)
    End Function

    <Fact>
    Public Sub DrawIsSavedAndComesBackWhenTheCompetitionIsOpenedAgain()
        MakeCompetition()
        TakeLibraryDraw()
        M3b.Comp.NumLines(2, 1) = 5          'a line added to heat 1 of session 2
        M3b.Comp.Draw(2, 1, 5) = "u6"

        M3.WriteCompFile(M12.sp_CompFileName)
        ' Cleared and read back from the Competitions folder, so every assertion checks the file
        ' rather than memory.
        M3b.Comp.ClearComp460x()
        M3b.Comp.ReadComp460x(M12.spCompFolder & M12.sp_CompFileName)

        Assert.Equal(2, M3b.Comp.NumHeats(2))
        Assert.Equal(5, M3b.Comp.NumLines(2, 1))
        ' Session 2 heat 1 starts with rider 7, Gry Nes; session 1 heat 2 starts with rider 5, Eva
        ' Lund.
        Assert.Equal("Gry Nes", M3b.Comp.UnitName(M3b.Comp.Draw(2, 1, 1)))
        Assert.Equal("Finn Moe", M3b.Comp.UnitName(M3b.Comp.Draw(2, 1, 5)))
        Assert.Equal("Eva Lund", M3b.Comp.UnitName(M3b.Comp.Draw(1, 2, 1)))
    End Sub

    <Fact>
    Public Sub LibraryDrawWhoseSecondHeatHasMoreLinesIsReadWhole()
        MakeCompetition()
        Dim drawFile As String = M12.spDrawsFolder & "High Quality Draw 1 (2 02 007 1001).dat"
        File.WriteAllLines(drawFile, "461 7 2 2 3 4 1 2 3 4 5 6 7 7 5 1 3 2 4 6".Split(" "c))

        ' Answered returns the texts of the dialogs it answered; an empty list means the file was
        ' read without a message.
        Dim seen = Dialogs.Answered(Sub() M3.ReadSavedDrawFile9(M13.SD, drawFile))

        Assert.Empty(seen)
        Assert.Equal(7, M13.SD.Draw(1, 2, 4))
        Assert.Equal(6, M13.SD.Draw(2, 2, 4))
    End Sub

    <Fact>
    Public Sub OpenCompetitionFindsTheFileInTheCompetitionsFolder()
        MakeCompetition()
        M3.WriteCompFile(M12.sp_CompFileName)

        ' File > Open Competition matches the ID against the names the folder lists
        Dim listed As String = Directory.GetFiles(M12.spCompFolder)(0)

        ' Without the flag the listed path gives the whole name with .dat; with True the .dat is
        ' dropped.
        Assert.Equal(CompFile, M4.FindFileName(listed, False))
        Assert.Equal(CompFile.Replace(".dat", ""), M4.FindFileName(listed, True))
    End Sub

    <Fact>
    Public Sub DrawLibraryListsOnlyDrawsOfThisCompetitionsSize()
        MakeCompetition()
        TakeLibraryDraw()
        ' A second draw whose name differs only in 008 where the first has 007; the shipped draw
        ' names read below carry the rider count in that field, so this competition of 7 must not
        ' list it.
        File.WriteAllText(M12.spDrawsFolder & "High Quality Draw 2 (2 02 008 1000).dat", "461")
        Dim all As String = ""
        Dialogs.Answered(Sub()
                             Using f As New frm_SelectDraw With {.AccessibleDescription = "False"}
                                 ' The texts are taken from the Shown event while the dialog is
                                 ' open, because ShowDialog does not return until the dialog
                                 ' closes.
                                 AddHandler f.Shown, Sub() all = AllTexts(f)
                                 f.ShowDialog()
                             End Using
                         End Sub)

        Assert.Contains("High Quality Draw 1", all)
        Assert.DoesNotContain("High Quality Draw 2", all)
    End Sub

    <Fact>
    Public Sub AnalyseDrawShowsAndPrintsWhoMeetsTwice()
        MakeCompetition()
        TakeLibraryDraw()
        Dim pdf As String = M12.spFullPrintFolderName & "Draw Analysis.pdf"

        Dim all As String = ""
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Using f As New frm_AnalyseDraw       'as frm_Draw's Analyse Draw button makes it; then its Print button
            Dialogs.Answered(Sub()
                                 ' The load handler fills the form, the texts are taken, and only
                                 ' then does the print handler run.
                                 GetType(frm_AnalyseDraw).GetMethod("AnalyseDraw_Load", flags).Invoke(f, {f, EventArgs.Empty})
                                 all = AllTexts(f)
                                 GetType(frm_AnalyseDraw).GetMethod("btn_PrintDrawAnalyze_Click", flags).Invoke(f, {f, EventArgs.Empty})
                             End Sub)
        End Using

        ' Riders 1 and 3 share heat 1 in both sessions (1 2 3 4, then 7 5 1 3), as do riders 5 and
        ' 7 (5 6 7, then 7 5 1 3).
        Assert.Contains("Anna Berg -- Cleo Fry", all)
        Assert.Contains("Eva Lund -- Gry Nes", all)
        Assert.Contains("Finn Moe", all)
        ' The backslashes in the program's path are turned into slashes before File.Exists looks
        ' for the PDF.
        Assert.True(File.Exists(pdf.Replace("\", "/")))
    End Sub

    <Fact>
    Public Sub SeedingMixMadeOnTheDrawScreenIsSavedAndComesBack()
        MakeCompetition()
        Dim f = OpenDrawScreen()
        Dim seeding = Ctl(Of RadioButton)(f, "rbtn_DrawModeSeeding")
        seeding.Checked = True                   'a mouse click checks it, then MouseClick runs
        GetType(frm_Draw).GetMethod("rbtn_DrawMode_MouseClick", Hidden).Invoke(f, {seeding, EventArgs.Empty})
        Dim mix = Ctl(Of Button)(f, "btn_DrawAllSessions")
        ' The caption is read before the click, as the Seeding mode leaves it.
        Dim caption = mix.Text
        ScoreSheetTests.AnsweredOK(Sub() mix.PerformClick())
        Dim saved = M12.spCompFolder & M12.sp_CompFileName
        M11.F0.Close()

        M3b.Comp.ClearComp460x()
        M3b.Comp.ReadComp460x(saved)
        ' Every name seated in the two heats of session 1 of the file just read.
        Dim session1 = From h In {1, 2} From l In Enumerable.Range(1, M3b.Comp.NumLines(1, h)) Select M3b.Comp.DrawName(1, h, l)
        Assert.Equal("Mix the Heat(s)", caption)
        Assert.Equal("Seeding", M3b.Comp.DrawMode)
        ' Sorted, they must equal Names: every rider is seated once, with none missing or
        ' repeated.
        Assert.Equal(Names, session1.OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub PrintDrawAfterSwitchingANormalDrawToSeedingLeavesTheDeletedSessionTwoEmpty()
        MakeCompetition()
        TakeLibraryDraw()
        Dim f = OpenDrawScreen()
        Dim seeding = Ctl(Of RadioButton)(f, "rbtn_DrawModeSeeding")
        seeding.Checked = True                   'a mouse click checks it, then MouseClick runs
        ScoreSheetTests.AnsweredOK(Sub() GetType(frm_Draw).GetMethod("rbtn_DrawMode_MouseClick", Hidden).Invoke(f, {seeding, EventArgs.Empty}))
        ScoreSheetTests.AnsweredOK(Sub() Ctl(Of Button)(f, "btn_DrawAllSessions").PerformClick())
        ScoreSheetTests.AnsweredOK(Sub() Ctl(Of Button)(f, "btn_PrintDraw").PerformClick())
        ' spFullPrintName holds the file just printed; pdftotext reads it with slashes in place of
        ' backslashes.
        Dim p = Process.Start(New ProcessStartInfo("pdftotext", """" & M12.spFullPrintName.Replace("\", "/") & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text = p.StandardOutput.ReadToEnd()
        M11.F0.Close()

        ' Splitting the text on a name gives exactly 2 parts when the name occurs once, so the
        ' filtered list equals Names only if every rider appears once and no second session
        ' repeats them.
        Assert.Equal(Names, Names.Where(Function(n) text.Split({n}, StringSplitOptions.None).Length = 2))     'each name once: in session 1
    End Sub

    ''' <summary>The library draw as Select a High Quality Draw leaves an IMGA draw: numbers, no names yet.</summary>
    Private Shared Sub MakeImgaDraw()
        MakeCompetition()
        TakeLibraryDraw()
        M3b.Comp.DrawMode = "IMGADraw"
        For s As Integer = 1 To 2
            For h As Integer = 1 To 2
                For l As Integer = 1 To M3b.Comp.NumLines(s, h)
                    ' DrawNumber keeps each library number and Draw is emptied, so there are
                    ' numbers but no units yet.
                    M3b.Comp.DrawNumber(s, h, l) = M13.SD.Draw(s, h, l)
                    M3b.Comp.Draw(s, h, l) = ""
                Next
            Next
        Next
    End Sub

    <Fact>
    Public Sub ImgaDrawNumbersShowBesideTheNamesAndAreAllocatedOncePerNumber()
        MakeImgaDraw()
        Dim f = OpenDrawScreen()
        Dim number = CType(f.Controls.Find("1.1.1", True).First(Function(c) c.Text = "1"), TextBox)
        Dim name = CType(f.Controls.Find("1.1.1", True).First(Function(c) c IsNot number AndAlso TypeOf c Is TextBox), TextBox)
        ' The keys are session 1's library numbers and the values its still empty unit IDs; Add
        ' throws on a repeated number.
        Dim numbers As New SortedDictionary(Of Integer, String)   'as Allocate Names hands them over
        For h As Integer = 1 To 2
            For l As Integer = 1 To M3b.Comp.NumLines(1, h)
                numbers.Add(M3b.Comp.DrawNumber(1, h, l), M3b.Comp.Draw(1, h, l))
            Next
        Next
        Dim rows As Integer
        ScoreSheetTests.AnsweredOK(Sub()
                                       Using d As New frm_NumDrawAlloc(numbers)
                                           ' The dialog must show one combo box per number, 7 in
                                           ' all.
                                           AddHandler d.Shown, Sub() rows = d.Controls.OfType(Of ComboBox).Count()
                                           d.ShowDialog()
                                       End Using
                                   End Sub)
        M11.F0.Close()

        ' The number box must end at or before the left edge of the name box.
        Assert.True(number.Right <= name.Left)
        Assert.Equal(7, rows)
    End Sub

    <Fact>
    Public Sub AnImgaDrawNumberClearedWithBackspaceIsRefusedAndShownAgain()
        MakeImgaDraw()
        Dim f = OpenDrawScreen()
        Dim number = CType(f.Controls.Find("1.1.1", True).First(Function(c) c.Text = "1"), TextBox)
        Dim seen = ScoreSheetTests.AnsweredOK(Sub()
                                                  ' ChrW(8) is Backspace, sent through the key handler
                                                  ' before the box is emptied and left.
                                                  GetType(frm_Draw).GetMethod("CommonHandler_tbox_DrawNumber_KeyPress", Hidden).Invoke(f, {number, New KeyPressEventArgs(ChrW(8))})
                                                  number.Text = ""
                                                  f.CommonHandler_tbox_DrawNumber_Leave(number, EventArgs.Empty)
                                              End Sub)
        ' Box text and stored number are read before the window closes; both must still be 1.
        Dim shown = number.Text & " " & M3b.Comp.DrawNumber(1, 1, 1)
        M11.F0.Close()

        Assert.Contains(seen, Function(t) t.StartsWith("Invalid Rider number"))
        Assert.Equal("1 1", shown)
    End Sub

    ''' <summary>Line 2 typed as 01 repeats number 1 in session 1; Allocate Names then says the number draw is incorrect and opens no allocation.</summary>
    <Fact>
    Public Sub AllocateNamesOnANumberDrawThatRepeatsANumberIsRefused()
        MakeImgaDraw()
        Dim f = OpenDrawScreen()
        Dim number = CType(f.Controls.Find("1.1.2", True).First(Function(c) c.Text = "2"), TextBox)
        Dim seen = ScoreSheetTests.AnsweredOK(Sub()
                                                  GetType(frm_Draw).GetMethod("CommonHandler_tbox_DrawNumber_KeyPress", Hidden).Invoke(f, {number, New KeyPressEventArgs("1"c)})
                                                  number.Text = "01"
                                                  f.CommonHandler_tbox_DrawNumber_Leave(number, EventArgs.Empty)
                                                  GetType(frm_Draw).GetMethod("btn_AllocateNames_Click", Hidden).Invoke(f, {Nothing, EventArgs.Empty})
                                              End Sub)
        M11.F0.Close()

        Assert.Equal({"IMGA Draw Information: OK"}, seen)     'the number draw is incorrect; no allocation window
    End Sub

    <Fact>
    Public Sub ANamePickedWithTheKeyboardInAllocateNamesIsSaved()
        MakeImgaDraw()
        Dim numbers As New SortedDictionary(Of Integer, String)   'as Allocate Names hands them over
        For h As Integer = 1 To 2
            For l As Integer = 1 To M3b.Comp.NumLines(1, h)
                numbers.Add(M3b.Comp.DrawNumber(1, h, l), M3b.Comp.Draw(1, h, l))
            Next
        Next
        Using d As New frm_NumDrawAlloc(numbers)
            AddHandler d.Shown, Sub()
                                    ' Number 1 gets the first name and is saved; the assertion
                                    ' reads numbers(1), so the dialog must write the chosen unit
                                    ' ID back into the dictionary it was given.
                                    d.Controls.OfType(Of ComboBox).First(Function(c) c.Name = "1").SelectedIndex = 0     'arrow down on number 1
                                    CType(GetType(frm_NumDrawAlloc).GetProperty("btn_Save", Hidden).GetValue(d), Button).PerformClick()
                                End Sub
            ScoreSheetTests.AnsweredOK(Sub() d.ShowDialog())
        End Using

        Assert.Equal("Anna Berg", M3b.Comp.UnitName(numbers(1)))
    End Sub

    <Fact>
    Public Sub ShippedLibraryDrawsReachTheDrawsFolderAndSeatEveryRiderOncePerSession()
        MakeCompetition()                        'the program started on an empty data folder
        ' Draw names carry the rider count padded to three digits, 007 to 012, and each file is
        ' read from the Draws folder that start-up filled.
        For n As Integer = 7 To 12
            M3.ReadSavedDrawFile9(M13.SD, M12.spDrawsFolder & "High Quality Draw 1 (2 02 " & n.ToString("000") & " 0).dat")
            For s As Integer = 1 To 2
                Dim seated = From h In {1, 2} From l In Enumerable.Range(1, M13.SD.NumLines(h)) Select M13.SD.Draw(s, h, l)
                ' Each session's seated numbers, sorted, must be exactly 1 to n, with no gaps or
                ' repeats.
                Assert.Equal(Enumerable.Range(1, n), seated.OrderBy(Function(x) x))
            Next
        Next
    End Sub

    <Fact>
    Public Sub FewerHeatsThanTheLinesAllowAreRefused()
        MakeCompetition()
        M12.GP_MaxNumLines = 6                   'Start-up Parameters: at most 6 lines
        Dim f = OpenDrawScreen()
        ' One heat for 7 riders would need 7 lines, more than the 6 allowed, so the input is
        ' refused.
        Dim seen = ScoreSheetTests.AnsweredOK(Sub() GetType(frm_Draw).GetMethod("ProcessUserInputNumHeats", Hidden).Invoke(f, {"1"}))
        Dim heats = Ctl(Of ComboBox)(f, "cbox_NumHeats").Text & " " & M3b.Comp.NumHeats(1) & " " & M3b.Comp.NumHeats(2)
        M11.F0.Close()

        Assert.Contains(seen, Function(t) t.StartsWith("Maximum number of Lines exeeded."))
        ' The combo box and both sessions keep 2 heats.
        Assert.Equal("2 2 2", heats)
    End Sub

End Class
