Imports System.Reflection
Imports System.Windows.Forms
Imports BralaRa

<FinalizedFirst>
Public Class RaceTests

    ''' <summary>A data folder with a Pair/Dom race list of two races and their equipment.</summary>
    Private Sub NewRaceList()
        M12.spAppData = TempFolder()
        ' SetFolderParameters derives the Races and Equipment folders from the new data folder
        ' before files are written there.
        M12.SetFolderParameters()
        File.WriteAllLines(M12.spRacesFolder & "Races_Pair_Dom.dat", {"46", "2", "Flag Race", "Mug Race"})
        ' Equipment runs three lines per race in race order: Flag, Cone, Bucket for Flag Race and
        ' Mug, Pole, Table for Mug Race.
        File.WriteAllLines(M12.spEquipmentFolder & "Equ_Pair_Dom.dat", {"46", "2", "Flag", "Cone", "Bucket", "Mug", "Pole", "Table"})
    End Sub

    Private Function Ctl(Of T As Control)(f As Form, Optional text As String = Nothing) As T
        ' Only the form's direct children are searched; with no text the first control of type T
        ' is taken, otherwise the first whose Text matches.
        Return f.Controls.OfType(Of T)().First(Function(c) text Is Nothing OrElse c.Text = text)
    End Function

    <Fact>
    Public Sub ConfigureRacesMenuItemOpensTheRaceListOfItsCompetitionAndRaceType()
        NewRaceList()
        Dim F As New frm_Start
        ' The menu item is a non-public property of a new frm_Start; the form is never shown, and
        ' only its item is clicked.
        Dim item = CType(GetType(frm_Start).GetProperty("tsmi_ConfRacePairDom", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(F), ToolStripMenuItem)

        Dim seen = Dialogs.Answered(Sub() item.PerformClick())

        ' A dialog text must start with the txtF42T101 text and ' - Pair - Dom' and list Flag
        ' Race.
        Assert.Contains(seen, Function(s) s.StartsWith(M15.txtF42T101 & " - Pair - Dom") AndAlso s.Contains("Flag Race"))
    End Sub

    <Fact>
    Public Sub AddRenameAndDeleteARaceWriteTheRaceListAndKeepEachRacesEquipment()
        NewRaceList()
        Dim f As New frm_ConfRaces("Pair", "Dom")
        f.Show()
        Dim races = Ctl(Of ListBox)(f)
        Dim name = f.Controls.OfType(Of TextBox)().First()

        ' Adding Sack Race gives Flag Race, Mug Race, Sack Race; renaming index 0 gives Flag
        ' Relay; deleting index 1 removes Mug Race; the last button writes the files.
        name.Text = "Sack Race" : Ctl(Of Button)(f, M15.txtF42T152).PerformClick()
        races.SelectedIndex = 0
        name.Text = "Flag Relay" : Ctl(Of Button)(f, M15.txtComT014).PerformClick()
        races.SelectedIndex = 1
        Ctl(Of Button)(f, M15.txtF42T311).PerformClick()
        Ctl(Of Button)(f, M15.txtComT001).PerformClick()
        f.Close()

        ' Flag Relay keeps Flag Race's equipment and the new Sack Race gets three empty lines,
        ' while Mug Race's Mug, Pole and Table are gone.
        Assert.Equal({"46", "2", "Flag Relay", "Sack Race"}, File.ReadAllLines(M12.spRacesFolder & "Races_Pair_Dom.dat"))
        Assert.Equal({"46", "2", "Flag", "Cone", "Bucket", "", "", ""}, File.ReadAllLines(M12.spEquipmentFolder & "Equ_Pair_Dom.dat"))
    End Sub

    <Fact>
    Public Sub AddingARaceWithNoNameAsksForOneAndAddsNothing()
        NewRaceList()
        Dim f As New frm_ConfRaces("Pair", "Dom")
        f.Show()
        ' The name box is emptied before Add is clicked.
        f.Controls.OfType(Of TextBox)().First().Text = ""

        Dim races = Ctl(Of ListBox)(f)
        Dim seen = Dialogs.Answered(Sub() Ctl(Of Button)(f, M15.txtF42T152).PerformClick())

        Assert.Contains(seen, Function(s) Not s.StartsWith(M15.txtF42T101))     'the message box (Mono draws its text)
        ' Flag Race and Mug Race remain, and nothing is added.
        Assert.Equal(2, races.Items.Count)
    End Sub

    ''' <summary>frm_MLP answered as a user does: the boxes of the given languages ticked, then OK.</summary>
    Private Function PrintedInLanguages(races As frm_Race, ParamArray languages As String()) As List(Of String)
        ' A WinForms Timer ticks on the UI thread, also inside the modal loop of ShowDialog, so it
        ' can find frm_MLP once Print Races opens it; it stops at once and posts the ticking and
        ' the OK click with BeginInvoke, so they run after the Tick handler returns.
        Dim ticking As New Timer With {.Interval = 10}
        AddHandler ticking.Tick, Sub()
                                     Dim f = Application.OpenForms.OfType(Of frm_MLP)().FirstOrDefault(Function(x) x.Visible)
                                     If f Is Nothing Then Return
                                     ticking.Stop()
                                     f.BeginInvoke(New Action(Sub()
                                                                  For Each box In f.Controls.OfType(Of CheckBox)().Where(Function(c) languages.Contains(c.Text))
                                                                      box.Checked = True
                                                                  Next
                                                                  f.Controls.OfType(Of Button)().First(Function(b) b.Text = M15.txtComT010).PerformClick()
                                                              End Sub))
                                 End Sub
        ticking.Start()
        ' The click returns only after frm_MLP closes and the printing ends; the messages answered
        ' on the way are returned.
        Dim seen = ScoreSheetTests.AnsweredOK(Sub() CType(GetType(frm_Race).GetProperty("btn_PrintRaces", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(races), Button).PerformClick())
        ticking.Dispose()
        Return seen
    End Function

    <Fact>
    Public Sub RaceListPrintOfAnIntCompetitionWithMultiLanguagePrintsGivesAPdfPerChosenLanguage()
        ScoreSheetTests.MakeCompWithDraw()
        M3b.Comp.UseMultiLguPrints = True
        M3.WriteCompFile(M12.sp_CompFileName)
        ' German and French print languages and a German race list are written; only German is
        ' ticked later, so French must give no PDF.
        File.WriteAllLines(M12.spPrintLanguageFolder & "German.dat", {"46", "German", "Rennliste", "Durchgang", "Finale", "1. Finale", "2. Finale", "Stechen"})
        File.WriteAllLines(M12.spPrintLanguageFolder & "French.dat", {"46", "French", "Liste des courses", "Manche", "Finale", "1re finale", "2e finale", "Departage"})
        File.WriteAllLines(M12.spRacesFolder & "Races_Team_PL_German.dat", {"46", "2", "Fahnenrennen", "Gruenderrennen"})
        Dialogs.Answered(Sub() M1.StartUp())        'the program started again reads the print languages
        ScoreSheetTests.MakeMainWindow()
        ' Menu M2 opens the race screen in slot (1, 2).
        ScoreSheetTests.AnsweredOK(Sub() M11.F0.MainMenuStrip.Items.Find("M2", True)(0).PerformClick())

        PrintedInLanguages(CType(M11.Frm(1, 2), frm_Race), "German")

        Dim folder = M12.spFullPrintFolderName.Replace("\", "/")
        ' -layout keeps each printed row on one text line, so phrases such as 'Stechen:
        ' Fahnenrennen' stay together.
        Dim p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & folder & "Rennliste German.pdf"" -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text = p.StandardOutput.ReadToEnd()
        For Each line In {"Durchgang 1", "Durchgang 2", "Finale", "Fahnenrennen", "Gruenderrennen", "Stechen: Fahnenrennen"}
            Assert.Contains(line, text)
        Next
        ' The German PDF uses German race names only, while the English Race List.pdf is still
        ' printed beside it.
        Assert.DoesNotContain("Flag Race", text)
        Assert.True(File.Exists(folder & "Race List.pdf"))
        Assert.False(File.Exists(folder & "Liste des courses French.pdf"))
    End Sub

    <Fact>
    Public Sub RaceListInAPrintLanguageGivesTwoTieBreakRacesInThatLanguage()
        ScoreSheetTests.MakeCompWithDraw()
        M3b.Comp.UseMultiLguPrints = True
        ' Two tie-break races; the second, Founders Race, must appear in German as Gruenderrennen.
        M3b.Comp.NumTBRaces = 2 : M3b.Comp.TB_Race(2) = "Founders Race"
        M3.WriteCompFile(M12.sp_CompFileName)
        File.WriteAllLines(M12.spPrintLanguageFolder & "German.dat", {"46", "German", "Rennliste", "Durchgang", "Finale", "1. Finale", "2. Finale", "Stechen"})
        File.WriteAllLines(M12.spRacesFolder & "Races_Team_PL_German.dat", {"46", "2", "Fahnenrennen", "Gruenderrennen"})
        Dialogs.Answered(Sub() M1.StartUp())
        ScoreSheetTests.MakeMainWindow()
        ScoreSheetTests.AnsweredOK(Sub() M11.F0.MainMenuStrip.Items.Find("M2", True)(0).PerformClick())

        PrintedInLanguages(CType(M11.Frm(1, 2), frm_Race), "German")

        Dim p = Process.Start(New ProcessStartInfo("pdftotext", """" & M12.spFullPrintFolderName.Replace("\", "/") & "Rennliste German.pdf"" -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text = p.StandardOutput.ReadToEnd()
        Assert.Contains("Stechen: Fahnenrennen (Durchgang),", text)
        Assert.Contains("Gruenderrennen (Finale)", text)
    End Sub

    <Fact>
    Public Sub CancellingTheNameOfANewRaceListSavesNoRaceList()
        ScoreSheetTests.MakeCompWithDraw()
        ScoreSheetTests.MakeMainWindow()
        ScoreSheetTests.AnsweredOK(Sub() M11.F0.MainMenuStrip.Items.Find("M2", True)(0).PerformClick())
        ' The folder listing before Save Race List; with the asked-for name cancelled, the listing
        ' afterwards must be identical.
        Dim before = Directory.GetFiles(M12.spRaceListFolder)

        Dialogs.Answered(Sub() CType(GetType(frm_Race).GetProperty("btn_SaveRaceList", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(M11.Frm(1, 2)), Button).PerformClick())

        Assert.Equal(before, Directory.GetFiles(M12.spRaceListFolder))
    End Sub

    <Fact>
    Public Sub PrintEquipmentPrintsTheWholeNameOfARaceThatTakesTwoRows()
        ScoreSheetTests.MakeCompWithDraw()
        ' A Dom race whose name needs two rows on the equipment layout.
        M3b.Comp.RaceType = "Dom" : M3b.Comp.RaceName(1, 2) = "Ride and Lead"     'as the Dom race list names it
        M3.WriteCompFile(M12.sp_CompFileName)
        ScoreSheetTests.MakeMainWindow()
        ScoreSheetTests.AnsweredOK(Sub() M11.F0.MainMenuStrip.Items.Find("M2", True)(0).PerformClick())

        ScoreSheetTests.AnsweredOK(Sub() CType(GetType(frm_Race).GetProperty("btn_PrintEquipment", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(M11.Frm(1, 2)), Button).PerformClick())

        Dim p = Process.Start(New ProcessStartInfo("pdftotext", """" & M12.spFullPrintFolderName.Replace("\", "/") & "Equipment Layout.pdf"" -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' pdftotext gives the two rows as 'Ride and' and 'Lead' separated by a line feed.
        Assert.Contains("Ride and" & vbLf & "Lead", p.StandardOutput.ReadToEnd())
    End Sub

    <Fact>
    Public Sub UseMultilanguagePrintoutsTickedOnTheCompetitionScreenIsThereWhenTheCompetitionIsOpenedAgain()
        ScoreSheetTests.MakeCompWithDraw()
        ' Saved unticked first, so the reopened screen can show the box ticked only if the later
        ' save wrote it.
        M3b.Comp.UseMultiLguPrints = False
        M3.WriteCompFile(M12.sp_CompFileName)
        ScoreSheetTests.MakeMainWindow()
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' A function rather than a variable: once the main window is made again, slot (1, 1) holds
        ' a new frm_Comp, and the box must be read from that one.
        Dim box = Function() CType(GetType(frm_Comp).GetProperty("chbox_UseMultiLanguagePrints", flags).GetValue(M11.Frm(1, 1)), CheckBox)
        Dim competitionScreen = Sub() ScoreSheetTests.AnsweredOK(Sub() M11.F0.MainMenuStrip.Items.Find("tsmi_M1", True)(0).PerformClick())

        competitionScreen()
        Assert.False(box().Checked)
        box().Checked = True
        ScoreSheetTests.AnsweredOK(Sub() CType(GetType(frm_Comp).GetProperty("btn_Save", flags).GetValue(M11.Frm(1, 1)), Button).PerformClick())
        ' Closing and making the main window again reopens the competition from its file.
        M11.F0.Close()
        ScoreSheetTests.MakeMainWindow()
        competitionScreen()

        Assert.True(box().Checked)
        Assert.True(M3b.Comp.UseMultiLguPrints)
    End Sub

    <Fact>
    Public Sub FileMenuCreatesAPrintLanguageAndOpensTheEquipmentOfTheStartUpCompetitionType()
        M12.spAppData = TempFolder()
        M12.spInstalledFolder = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "\"
        Dialogs.Answered(Sub() M1.StartUp())
        Dim F As New frm_Start
        Dim item = Function(n As String) CType(GetType(frm_Start).GetProperty(n, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(F), ToolStripMenuItem)

        Assert.True(item("tsmi_ConfPrintLanguages").Enabled)
        ' The name prompt is answered with Danish.
        ScoreSheetTests.AnsweredOK(Sub() item("tsmi_CreateNewPrintLanguage").PerformClick(), "Danish")
        Assert.True(item("CinfigureEquipmentToolStripMenuItem").Available)
        Dim seen = Dialogs.Answered(Sub() item("M0_ConfEquip_Int").PerformClick())

        ' The new language is the last one, at index spNumPrintLanguages, and its file holds the
        ' name on its second line.
        Assert.Equal("Danish", M13.PL(M12.spNumPrintLanguages).LanguageName)
        Assert.Equal("Danish", File.ReadAllLines(M12.spPrintLanguageFolder & "Danish.dat")(1))
        ' The equipment dialog text starts with txtF42T101, the start-up competition type and Int.
        Assert.Contains(seen, Function(s) s.StartsWith(M15.txtF42T101 & " - " & M12.GP_CompType & " - Int"))
    End Sub

    <Fact>
    Public Sub HeatDaysTimesAndArenasSetForTwoHeatsAreStoredInTheCompetitionAndItsFile()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Const flags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' The same Timer method as for print languages: once frm_TimeArena is visible, it is
        ' filled on the UI thread and closed with Save and Close.
        Dim typing As New Timer With {.Interval = 10}
        AddHandler typing.Tick, Sub()
                                    Dim f = Application.OpenForms.OfType(Of frm_TimeArena)().FirstOrDefault(Function(x) x.Visible)
                                    If f Is Nothing Then Return
                                    typing.Stop()
                                    f.BeginInvoke(New Action(Sub()
                                                                 Dim fld = Function(n As String) GetType(frm_TimeArena).GetField(n, flags).GetValue(f)
                                                                 CType(fld("chbox_UseArena"), CheckBox).Checked = True
                                                                 Dim days = CType(fld("tbox_StartWeekDay"), TextBox(,)), times = CType(fld("dtp_StartDateTime"), DateTimePicker(,)), arenas = CType(fld("tbox_Arena"), TextBox(,))
                                                                 ' Index (s, h) is session and heat: session 1 heat 1
                                                                 ' on Saturday 9:30 at North, session 2 heat 1 on
                                                                 ' Sunday 14:15 at South.
                                                                 days(1, 1).Text = "Saturday" : times(1, 1).Value = New DateTime(2025, 4, 5, 9, 30, 0) : arenas(1, 1).Text = "North"
                                                                 days(2, 1).Text = "Sunday" : times(2, 1).Value = New DateTime(2025, 4, 6, 14, 15, 0) : arenas(2, 1).Text = "South"
                                                                 CType(fld("btn_SaveAndClose"), Button).PerformClick()
                                                             End Sub))
                                End Sub
        typing.Start()
        ScoreSheetTests.AnsweredOK(Sub() CType(GetType(frm_OSS).GetProperty("btn_ConfAddHeatInfo", flags).GetValue(oss), Button).PerformClick())
        typing.Dispose()
        Dim saved = M12.spCompFolder & M12.sp_CompFileName

        ' Checked twice, first on the competition in memory and then after closing the main window
        ' and reading the saved file; only the time of day is compared.
        For Each reread In {False, True}
            If reread Then M11.F0.Close() : M3b.Comp.ReadComp460x(saved)
            Assert.Equal({"Saturday", "North", "Sunday", "South"}, {M3b.Comp.HeatStartWeekday(1, 1), M3b.Comp.HeatArena(1, 1), M3b.Comp.HeatStartWeekday(2, 1), M3b.Comp.HeatArena(2, 1)})
            Assert.Equal(New TimeSpan(9, 30, 0), M3b.Comp.HeatStartTime(1, 1).TimeOfDay)
            Assert.Equal(New TimeSpan(14, 15, 0), M3b.Comp.HeatStartTime(2, 1).TimeOfDay)
        Next
    End Sub

End Class
