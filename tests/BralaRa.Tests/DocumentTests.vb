Imports System.Windows.Forms
Imports BralaRa
Imports BralaRa.M3b

''' <summary>
''' Additional Documents (signs, arena party, assistant referees) and Show Printed Documents, on a
''' Team competition of four units made through Comp as the program keeps it, opened as the
''' program opens one.
''' </summary>
<FinalizedFirst>
Public Class DocumentTests

    ''' <summary>
    ''' Four team names in the order the units are created, so Units(0) to Units(3) match the first
    ''' to fourth unit IDs; the draw below and the AP and AR assertions depend on that order.
    ''' </summary>
    Private ReadOnly Units As String() = {"Red Rockets", "Blue Comets", "Green Ghosts", "Gold Eagles"}

    ''' <summary>Start-up in a new data folder, a competition with races, units, draw and score sheets saved, and the main window.</summary>
    Private Sub OpenCompetition()
        ' Each call starts on a new temporary data folder and runs StartUp with its dialogs
        ' answered, so the files read and written belong to this test alone.
        M12.spAppData = TempFolder()
        M12.spInstalledFolder = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "\"
        Dialogs.Answered(Sub() M1.StartUp())
        M11.Frm = New M11.FormSlots
        M12.sp_ActiveFormNum = 0
        M12.spDisSaveMsg1 = True
        Comp.ClearComp460x()
        ' These four values are joined below with underscores into the competition file name, e.g.
        ' Comp20250601120000000_Spring Cup_Hamar_2025-06-01.
        Comp.ID = "Comp20250601120000000" : Comp.Name = "Spring Cup" : Comp.Location = "Hamar" : Comp.Duration = "2025-06-01"
        Comp.Type = "Team" : Comp.NumSessions = 2 : Comp.NumSemiFinals = 0 : Comp.NumFinals = 1
        Comp.UseNationalFlags = True
        For t As Integer = 0 To 3
            ' The free ID is read first and then registered, so each pass gets a new ID; every
            ' unit gets Australia as nationality 1.
            Dim u As String = Comp.NextFreeUnitID()
            Comp.AddNewUniqueUnitID(u)
            Comp.UnitName(u) = Units(t)
            Comp.Nationality(u, 1) = "Australia"
        Next
        For s As Integer = 1 To 3
            ' Sessions 1 and 2 get two heats of two lines each; session 3 gets one heat of four
            ' lines and is left without a draw.
            Dim nh As Integer = If(s = 3, 1, 2)
            Comp.NumHeats(s) = nh : Comp.OssNumHeats(s) = nh
            For h As Integer = 1 To nh
                Comp.OssNumLines(s, h) = If(s = 3, 4, 2)
                If s < 3 Then
                    ' Heat h takes the units at indices 2(h-1) and 2(h-1)+1: heat 1 holds Red
                    ' Rockets and Blue Comets, heat 2 Green Ghosts and Gold Eagles, the same in
                    ' both sessions.
                    Comp.OssDraw(s, h, 1) = Comp.AllUnitIDs()((h - 1) * 2)
                    Comp.OssDraw(s, h, 2) = Comp.AllUnitIDs()((h - 1) * 2 + 1)
                End If
            Next
        Next
        ' Screens 1 to 5 are flagged as saved with their mandatory data before the main window and
        ' its menu are built.
        For f As Integer = 1 To 5
            Comp.FormIsSaved(f) = True
            Comp.FormHasMandentoryData(1, f) = True
        Next
        M12.sp_CompFileName = Comp.ID & "_Spring Cup_Hamar_2025-06-01"
        M3.WriteCompFile(M12.sp_CompFileName)
        ' The print folder is named after the competition file; PrintFile looks for every PDF in
        ' it.
        M12.spFullPrintFolderName = M12.GP_PrintFolder & M12.sp_CompFileName & "\"
        M11.F0 = New frm_Start
        M11.MyMdiClient = M11.F0.Controls.OfType(Of MdiClient)().First()
        M11.F0.Show()
        M11.F0.UpdateMainMenuItems9()
    End Sub

    Private Sub ClickMenu(name As String)
        ' The item is found anywhere in the menu tree and clicked in code; DoEvents then runs the
        ' window messages the click queued before the test reads the opened form.
        MenuItem(M11.F0.Controls.OfType(Of MenuStrip)().First().Items, name).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Depth-first search by Name through the items and every submenu; it gives Nothing when no
    ''' item matches, and ClickMenu then throws.
    ''' </summary>
    Private Function MenuItem(items As ToolStripItemCollection, name As String) As ToolStripItem
        For Each item As ToolStripItem In items
            If item.Name = name Then Return item
            Dim menu = TryCast(item, ToolStripMenuItem)
            If menu IsNot Nothing AndAlso MenuItem(menu.DropDownItems, name) IsNot Nothing Then Return MenuItem(menu.DropDownItems, name)
        Next
        Return Nothing
    End Function

    Private Function Find(Of T As Control)(frm As Form, name As String) As T
        ' Searches all nested controls; First throws when none has the name, and DirectCast throws
        ' when the control is not of type T.
        Return DirectCast(frm.Controls.Find(name, True).First(), T)
    End Function

    Private Function PdfText(file As String) As String
        ' The '-' argument makes pdftotext write the text to standard output; the path is quoted
        ' for its spaces, and the output is read to the end before WaitForExit so a full pipe
        ' cannot hold the process.
        Dim p = Process.Start(New ProcessStartInfo("pdftotext", """" & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return text
    End Function

    Private Function PrintFile(name As String) As String
        Return Path.GetFullPath(M12.spFullPrintFolderName & name & ".pdf")
    End Function

    <Fact>
    Public Sub SignsPrintAllGivesOnePdfPagePerTeamWithItsName()
        OpenCompetition()
        ClickMenu("tsmi_M6_Signs")
        Dim signs As Form = M11.Frm(1, 6)

        Dialogs.Answered(Sub() Find(Of Button)(signs, "btn_T1_PrintAll").PerformClick())

        Dim text As String = PdfText(PrintFile("Paddock Stable Signs"))
        For Each unit In Units
            Assert.Contains(unit, text)
        Next
        ' pdftotext ends each page with a form feed (character 12), so the non-blank parts of the
        ' split count the pages; the empty part after the last form feed is not counted. Four
        ' teams give 4.
        Assert.Equal(4, text.Split(ChrW(12)).Count(Function(page) page.Trim() <> ""))
    End Sub

    <Fact>
    Public Sub SignsPrintedWithTheHeaderUntickedShowNoDocumentTitle()
        OpenCompetition()
        ClickMenu("tsmi_M6_Signs")
        Dim signs As Form = M11.Frm(1, 6)
        ' The header box is unticked before printing; the file still carries the title in its
        ' name, but its text must not.
        Find(Of CheckBox)(signs, "chbox_T1_Header").Checked = False

        Dialogs.Answered(Sub() Find(Of Button)(signs, "btn_T1_PrintAll").PerformClick())

        Assert.DoesNotContain("Paddock Stable Signs", PdfText(PrintFile("Paddock Stable Signs")))
    End Sub

    <Fact>
    Public Sub ArenaPartySameHeatTakesTheDrawAndPrintsTheSessions()
        OpenCompetition()
        ClickMenu("tsmi_M6_AP")
        Dim ap As Form = M11.Frm(1, 7)

        Find(Of ComboBox)(ap, "cbox_1stPopulateSes").SelectedIndex = 0
        Dialogs.Answered(Sub() Find(Of Button)(ap, "btn_PrintSes").PerformClick())

        Assert.Equal("Red Rockets", Comp.AP(2, 1, 1))
        Dim text As String = PdfText(PrintFile("Arena Party Sessions"))
        For Each unit In Units
            Assert.Contains(unit, text)
        Next
    End Sub

    <Fact>
    Public Sub AssistantRefereesFollowingHeatTakeTheNextHeatsDraw()
        OpenCompetition()
        ClickMenu("tsmi_M6_AR")
        Dim ar As Form = M11.Frm(1, 8)

        ' Index 1 takes the draw of the following heat: session 1 heat 1 gets heat 2's first unit,
        ' Green Ghosts, and heat 2 gets the first unit of session 2 heat 1, Red Rockets.
        Find(Of ComboBox)(ar, "cbox_1stPopulateSes").SelectedIndex = 1
        Dialogs.Answered(Sub() Find(Of Button)(ar, "btn_PrintSes").PerformClick())

        Assert.Equal("Green Ghosts", Comp.AR(1, 1, 1))
        Assert.Equal("Red Rockets", Comp.AR(1, 2, 1))
        Assert.Contains("Green Ghosts", PdfText(PrintFile("Assistant Referees Sessions")))
    End Sub

    <Fact>
    Public Sub ShowPrintedDocumentsOfThisCompetitionOpensItsPrintFolderThroughTheShell()
        OpenCompetition()
        Dim log As String = Path.Combine(M12.spAppData, "shell.log")
        ' The root is five folders above the test binaries; the programs in its stubs/shell folder
        ' come first on PATH (':' separator) and get the log path through SHELL_STANDIN_LOG, where
        ' the opened path is expected as 'open: <folder>'.
        Dim root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../.."))
        Environment.SetEnvironmentVariable("SHELL_STANDIN_LOG", log)
        Environment.SetEnvironmentVariable("PATH", Path.Combine(root, "stubs", "shell") & ":" & Environment.GetEnvironmentVariable("PATH"))
        ' The print folder must exist before the menu item asks the shell to open it.
        Directory.CreateDirectory(M12.spFullPrintFolderName)

        ScoreSheetTests.AnsweredOK(Sub() ClickMenu("ThisCompetitionOnlyToolStripMenuItem"))

        ' The folder is opened by another process, so the log is polled for up to 50 × 100 ms = 5
        ' seconds before it is read.
        For i As Integer = 1 To 50
            If File.Exists(log) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Contains("open: " & Path.GetFullPath(M12.spFullPrintFolderName), File.ReadAllText(log))
    End Sub

    <Fact>
    Public Sub AllPrintoutsOfAReopenedPlayedCompetitionPrintsEachScreensDocuments()
        ' A competition played through two sessions, then its main window closed and made again,
        ' as when a played competition is reopened.
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        ScoreSheetTests.PlaySessions(oss, 2)
        M11.F0.Close()
        ScoreSheetTests.MakeMainWindow()

        ScoreSheetTests.AnsweredOK(Sub() ClickMenu("AllPrintoutsToolStripMenuItem"))

        ' Each document name maps to its PDF text, all read before the main window closes.
        Dim text = {"Race List", "Short list", "Draw of Teams", "Paper Score Sheets", "Results Session 2", "Summary Results", "Paddock Stable Signs"}.ToDictionary(Function(name) name, Function(name) PdfText(PrintFile(name)))
        M11.F0.Close()
        Assert.Contains("Founders Race", text("Race List"))
        Assert.Contains("Charlie", text("Short list"))
        Assert.Contains("Delta", text("Draw of Teams"))
        Assert.Contains("Flag Race", text("Paper Score Sheets"))
        Assert.Contains("Bravo", text("Results Session 2"))
        Assert.Contains("Session 1", text("Summary Results"))
        Assert.Contains("Alpha", text("Paddock Stable Signs"))
    End Sub

    <Fact>
    Public Sub FindFileNameTakesTheNameAfterEitherSeparator()
        ' The name after the last '/' or '\' is returned; with True the .dat extension is dropped
        ' as well.
        Assert.Equal("Comp1_Cup_Hamar_2025", M4.FindFileName("/data/Competitions/Comp1_Cup_Hamar_2025", False))
        Assert.Equal("Comp1_Cup", M4.FindFileName("C:\data\Competitions\Comp1_Cup.dat", True))
    End Sub

End Class
