Imports System.Reflection
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports BralaRa

''' <summary>
''' Tests the application's start-up and setup behaviour by driving its forms and shared module
''' fields. Each case points the data folder at a fresh temporary folder. Private event handlers and
''' controls are reached by reflection. Dialogs are answered by helpers that return the texts shown,
''' so tests can check them. Outside effects stay on this machine: a nested class runs a python FTP
''' server on a free loopback port and points the program's FTP settings at it, and a helper puts a
''' folder first on PATH and names the log file that programs started from there write to. Since
''' state lives in shared fields, several tests restore the language and start-up values in Finally
''' blocks.
''' </summary>
<FinalizedFirst>
Public Class SetupTests

    <Fact>
    Public Sub OfficialRacesDownloadAddsOnlyTheMissingRacesToTheInternationalLists()
        StartUpInTempFolder()
        Dim ftp = TempFolder()
        Directory.CreateDirectory(Path.Combine(ftp, "IMGA"))
        ' The download file mixes a comment line, two "I=" individual races and one "T=" team
        ' race, so both international lists receive an entry.
        File.WriteAllText(Path.Combine(ftp, "IMGA", "New_Official_IMGA_Races_Since_2010_Prod.txt"),
                          "; comment" & vbCrLf & "I=Flag Race" & vbCrLf & "I=Speed Cones" & vbCrLf & "T=Team Mug Race" & vbCrLf)
        Dim races = Path.Combine(M12.spAppData, "Races", "Races_Ind_Int.dat")
        ' The lines are kept because the second line holds a count that the download must raise.
        Dim before = File.ReadAllLines(races)

        Dim shown As List(Of String)
        Using server As New FtpServer(ftp)
            ' The DoWork handler is called directly through reflection, so the download finishes
            ' before the server is disposed.
            shown = ScoreSheetTests.AnsweredOK(Sub() RunHandler(New frm_Start, "bgw_DownloadUpdateOfficialRaces_DoWork"))
        End Using

        Assert.NotEmpty(shown)
        Dim after = File.ReadAllLines(races)
        ' Each name must appear exactly once. The count rises by only one while both individual
        ' names end up present, so one of them was already listed and was not duplicated.
        Assert.Single(after, "Flag Race")
        Assert.Equal(CInt(before(1)) + 1, CInt(after(1)))
        Assert.Equal("Speed Cones", after.Last())
        Assert.Contains("Team Mug Race", File.ReadAllLines(Path.Combine(M12.spAppData, "Races", "Races_Team_Int.dat")))
        ' The in-progress flag must be cleared again once the download work ends.
        Assert.False(M11.AutoUpdateOfImgaRacesInProgress)
    End Sub

    <Fact>
    Public Sub NewestVersionDownloadTellsOnlyOfANewerVersion()
        StartUpInTempFolder()
        Dim ftp = TempFolder()
        Dim shown As List(Of String)
        Using server As New FtpServer(ftp)
            ' A version 10 above the running one must produce the message that contains
            ' M15.txtF68T321.
            File.WriteAllText(Path.Combine(ftp, "NewestVersion.txt"), (M12.sp_thisGP_VersionReleaseFix + 10) & vbCrLf)
            shown = Dialogs.Answered(Sub() RunHandler(New frm_Start, "bgw_DownloadNewestVersion_DoWork"))
            Assert.Contains(shown, Function(s) s.Contains(M15.txtF68T321))

            File.WriteAllText(Path.Combine(ftp, "NewestVersion.txt"), M12.sp_thisGP_VersionReleaseFix & vbCrLf)
            shown = Dialogs.Answered(Sub() RunHandler(New frm_Start, "bgw_DownloadNewestVersion_DoWork"))
            Assert.Empty(shown)
        End Using
    End Sub

    <Fact>
    Public Sub StartUpParametersSavedOnTheFormAreInForceAfterARestartAndResetGivesTheDefaults()
        StartUpInTempFolder()
        Dim M As New frm_GlobalParameters
        ' M11.FC2 is set to the form before Show.
        M11.FC2 = M
        M.Show()
        ' Each control is set as a user would before saving.
        Control(M, "tbox_PrintFolder").Text = "C:\Prints2\"
        CType(Control(M, "rbtn_CompType_Individuals"), RadioButton).Checked = True
        CType(Control(M, "rbtn_RaceType_Pony"), RadioButton).Checked = True
        CType(Control(M, "rbtn_PaperSizeLetter"), RadioButton).Checked = True
        Control(M, "tbox_FtpPublicPath").Text = "ftp://127.0.0.1:2121/"
        Dialogs.Answered(Sub() RunHandler(M, "btn_SaveAll_Click"))

        ' The globals are blanked so that the assertions can only pass if StartUp reads them back
        ' from what btn_SaveAll_Click wrote.
        M12.GP_PrintFolder = "" : M12.GP_CompType = "" : M12.GP_RaceType = "" : M12.GP_PaperType = "" : M12.spFtpPublicPath = ""
        Dialogs.Answered(Sub() M1.StartUp())
        Assert.Equal("C:\Prints2\", M12.GP_PrintFolder)
        ' The Individuals button is stored as "Ind", and Pony and Letter are kept as written.
        Assert.Equal("Ind", M12.GP_CompType)
        Assert.Equal("Pony", M12.GP_RaceType)
        Assert.Equal("Letter", M12.GP_PaperType)
        Assert.Equal("ftp://127.0.0.1:2121/", M12.spFtpPublicPath)

        ' Reset and then save must bring back the *_FD values of M12.
        RunHandler(M, "btn_ResetAll_Click")
        Dialogs.Answered(Sub() RunHandler(M, "btn_SaveAll_Click"))
        M.Dispose()
        Assert.Equal(M12.GP_CompType_FD, M12.GP_CompType)
        Assert.Equal(M12.spFtpPublicPath_FD, M12.spFtpPublicPath)
    End Sub

    <Fact>
    Public Sub PrintLanguagesWrittenAreTheOnesTheNextStartOffers()
        StartUpInTempFolder()
        ' ReDim creates slots 0 and 1. Only slot 1 is filled and written as the one print
        ' language.
        ReDim M13.PL(1)
        M13.PL(1).LanguageName = "Norsk"
        M13.PL(1).RL_RaceList = "Løpsliste"
        M3.WritePrintLanguageFile("Norsk.dat", 1)
        M13.PL(1) = Nothing

        Dialogs.Answered(Sub() M1.StartUp())

        Assert.Equal(1, M12.spNumPrintLanguages)
        Assert.Equal("Norsk", M13.PL(1).LanguageName)
        Assert.Equal("Løpsliste", M13.PL(1).RL_RaceList)
    End Sub

    <Fact>
    Public Sub LanguageFileWrittenIsReadBackAndAMissingOneGivesTheDefaultTexts()
        StartUpInTempFolder()
        M13.CurrentLanguage.F1_lbl_CompName_Text = "Navn"
        M3.WriteLanguageFile("Norsk.dat")
        ' Replacing CurrentLanguage with a fresh instance drops the edited text before it is read
        ' back.
        M13.CurrentLanguage = New M13.Language

        Dialogs.Answered(Sub() M3.ReadLanguageFile("Norsk.dat", False))
        Assert.Equal("Navn", M13.CurrentLanguage.F1_lbl_CompName_Text)

        ' A missing file must show a message and leave the default texts in place.
        Dim shown = Dialogs.Answered(Sub() M3.ReadLanguageFile("Missing.dat", False))
        Assert.NotEmpty(shown)
        Assert.Equal(New M13.Language().F1_lbl_CompName_Text, M13.CurrentLanguage.F1_lbl_CompName_Text)
        ' The default language is restored for the tests that follow.
        M13.CurrentLanguage = New M13.Language
    End Sub

    <Fact>
    Public Sub HelpDocumentsAreHandedToTheShellByTheirFullPaths()
        StartUpInTempFolder()
        ' PATH is changed before the main window exists, so the menu items start the program found
        ' in the folder ShellLog adds.
        Dim log = ShellLog()
        Dim docs As New Dictionary(Of String, String) From {
            {"tsmi_UserDocWord", "Documentation/UserDocumentation.docx"}, {"InstallationToolStripMenuItem", "Documentation/Installation.docx"},
            {"NETFrameworkToolStripMenuItem", "Documentation/NETFramework.docx"}, {"tsmi_UserDocPDF", "Documentation/UserDocumentation.pdf"},
            {"tsmi_InstalPDF", "Documentation/Installation.pdf"}, {"tsmi_FrameworkPDF", "Documentation/NETFramework.pdf"},
            {"ViewPresentationPDFToolStripMenuItem", "Documentation/Presentation.pdf"}, {"tsmi_README", "README.txt"}}

        ScoreSheetTests.MakeMainWindow()
        For Each item In docs.Keys
            MenuItem(item).PerformClick()
        Next
        M11.F0.Close()
        ' The started programs write their log lines on their own, so the test waits for up to 50
        ' × 100 ms = 5 s for one line per document.
        For i = 1 To 50
            If File.Exists(log) AndAlso File.ReadAllLines(log).Length >= docs.Count Then Exit For
            Threading.Thread.Sleep(100)
        Next

        Dim opened = File.ReadAllLines(log)
        For Each doc In docs.Values
            ' Each path is the base directory without its trailing "/" plus "/" and the relative
            ' name, e.g. ".../bin/Documentation/Installation.pdf".
            Assert.Contains("open: " & AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/" & doc, opened)
        Next
    End Sub

    <Fact>
    Public Sub TurnOnFormConfirmationMakesEachScreenSayThatItHasOpened()
        ScoreSheetTests.MakeCompWithDraw()
        ScoreSheetTests.MakeMainWindow()
        Try
            MenuItem("TestToolStripMenuItem").PerformClick()
            ' Items.Find searches submenus too, and the first item named "M2" is clicked.
            Dim shown = ScoreSheetTests.AnsweredOK(Sub() M11.F0.MainMenuStrip.Items.Find("M2", True)(0).PerformClick())
            Assert.Contains(shown, Function(s) s.StartsWith("Race Form has Opened"))
        Finally
            M12.tpComfirmWhenFormsOpen = False
            M11.F0.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LogoChosenForTheCompetitionIsPrintedInTheHeader()
        ScoreSheetTests.MakeCompWithDraw()
        M12.spFullPrintFolderName = Path.Combine(M12.spAppData, "Prints") & "\"
        Dim logo = Path.Combine(TempFolder(), "ClubLogo.png")
        ' A blank 120 × 60 PNG is enough to check that an image reaches the PDF.
        Using b As New Drawing.Bitmap(120, 60)
            b.Save(logo, Drawing.Imaging.ImageFormat.Png)
        End Using
        M11.DefaultLogos = New LogoPair
        M11.DefaultLogos.Left = logo                'as File > Configure Logos > Default Logos saves it

        ' AccessibleName selects which mode the logo form works in.
        Using f As New frm_LogoAdmin1 With {.AccessibleName = "ThisCompOnly"}   'This Competition Only
            f.Show()
            RunHandler(f, "btn_UseDefaultLogos_Click")
            RunHandler(f, "btn_SaveClose_Click")
        End Using
        M3b.Comp.ClearComp460x()
        M3b.Comp.ReadComp460x(M12.spCompFolder & M12.sp_CompFileName)
        Using f As New frm_AnalyseDraw
            Dialogs.Answered(Sub()
                                 ' The Load handler is invoked with the form and EventArgs.Empty
                                 ' rather than through RunHandler's two Nothing arguments.
                                 f.GetType().GetMethod("AnalyseDraw_Load", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
                                 RunHandler(f, "btn_PrintDrawAnalyze_Click")
                             End Sub)
        End Using

        Assert.Equal(logo, M3b.Comp.UpperLeftLogo)
        ' Code page 28591 maps each byte to one character, so the raw PDF can be searched as text.
        ' Backslashes are changed to "/" to form the path.
        Dim pdf = File.ReadAllText((M12.spFullPrintFolderName & "Draw Analysis.pdf").Replace("\", "/"), Text.Encoding.GetEncoding(28591))
        ' An "/Subtype/Image" entry shows that the PDF contains an image.
        Assert.Contains("/Subtype/Image", pdf)
    End Sub

    <Fact>
    Public Sub DefaultLogosAreKeptForTheNextStartAndGoToANewCompetitionOnItsFirstSave()
        StartUpInTempFolder()
        M11.DefaultLogos = New LogoPair
        M11.DefaultLogos.Left = "SecondaryOfficialLogos\club.png"
        M11.DefaultLogos.Right = "/logos/host.png"
        ' A new LogoPair must return the value assigned to the earlier one, so the assignment is
        ' kept between instances.
        M11.DefaultLogos = New LogoPair              'the next start
        Assert.Equal("SecondaryOfficialLogos\club.png", M11.DefaultLogos.Left)

        ScoreSheetTests.MakeMainWindow()
        RunHandler(M11.F0, "tsmi_FileCreateNewComp_Click")
        ' Creating a competition opens its form as M11.Frm(1, 1).
        Dim F = M11.Frm(1, 1)
        Control(F, "tbox_CompName").Text = "Logo Cup"
        Control(F, "tbox_CompPlace").Text = "Arena"
        CType(Control(F, "rbtn_Team"), RadioButton).Checked = True
        Dialogs.Answered(Sub() RunHandler(F, "btn_Save_Click"))
        RunHandler(M11.F0, "tsmi_FileCloseComp_Click")
        M11.F0.Dispose()

        ' Exactly one competition file must exist after the first save.
        Dim saved = File.ReadAllText(Directory.GetFiles(M12.spCompFolder).Single())
        Assert.Contains("UpperLeftLogo, Key=N/A, Value=SecondaryOfficialLogos\club.png", saved)
        Assert.Contains("UpperRightLogo, Key=N/A, Value=/logos/host.png", saved)
    End Sub

    <Fact>
    Public Sub LogoScreensRefuseASaveWithNoFileChosenOrNothingChanged()
        StartUpInTempFolder()
        ' The imported-logo count is recorded to prove that a refused save adds nothing.
        Dim before = M11.ImportedLogos.NumImportedLogos
        Dim shown As List(Of String)
        Using f As New frm_LogoAdmin3
            f.Show()
            shown = Dialogs.Answered(Sub() RunHandler(f, "btn_SaveClose_Click"))
        End Using
        Assert.Contains(shown, Function(s) s.StartsWith("No Logo Selected"))
        Assert.Equal(before, M11.ImportedLogos.NumImportedLogos)

        ' A fresh default pair means Save finds nothing changed.
        M11.DefaultLogos = New LogoPair
        Using f As New frm_LogoAdmin1 With {.AccessibleName = "Default"}
            f.Show()
            shown = Dialogs.Answered(Sub() RunHandler(f, "btn_SaveClose_Click"))
            ' After the refusal the form stays open instead of closing.
            Assert.True(f.Visible)
        End Using
        Assert.Contains(shown, Function(s) s.StartsWith("No changes found"))
        Assert.False(File.Exists(M12.spSystemFolder & "DefaultLogos.dat"))
    End Sub

    <Fact>
    Public Sub ChosenLanguageTextsShowOnTheCompetitionScreen()
        StartUpInTempFolder()
        File.WriteAllLines(M12.spLanguageFolder & "Norsk.dat", {"461", "Lagre", "Lukk", "Konkurranse", "Navn", "Sted"})
        M12.GP_LanguageChoise = 2                     'the Language choice of the start-up parameters
        M12.GP_DefaultLanguageFile = "Norsk.dat"
        ' Writing the start-up parameters makes StartUp load Norsk.dat as the chosen language.
        Dialogs.Answered(Sub() M3.WriteGPFile())
        Try
            Dialogs.Answered(Sub() M1.StartUp())
            ScoreSheetTests.MakeMainWindow()
            RunHandler(M11.F0, "tsmi_FileCreateNewComp_Click")
            Dim F = M11.Frm(1, 1)
            Assert.Equal("Konkurranse", Control(F, "lbl_Heading").Text)
            Assert.Equal("Navn", Control(F, "lbl_CompName").Text)
            Assert.Equal("Sted", Control(F, "lbl_CompPlace").Text)
            Assert.Equal("Lagre", Control(F, "btn_Save").Text)
            Assert.Equal(New M13.Language().F1_lbl_CompDate_Text, Control(F, "lbl_CompDate").Text)
            RunHandler(M11.F0, "tsmi_FileCloseComp_Click")
            M11.F0.Dispose()
        Finally
            ' The default language is restored even if an assertion fails.
            M13.CurrentLanguage = New M13.Language
        End Try
    End Sub

    <Fact>
    Public Sub UpgradeFromV3ConvertsRaceListsEquipmentRacesAndStartUpParameters()
        StartUpInTempFolder()
        Dim lists = M12.spRaceListFolder & "Team\21\Pony\"
        ' The path is changed to forward slashes before the nested folders are created.
        Directory.CreateDirectory(lists.Replace("\", "/"))
        File.WriteAllLines(lists & "MyList.dat", {"30", "2 3", "12", "3", "10", "4", "15"})
        File.WriteAllLines(lists & "Example Race List.dat", {"30", "0 0"})
        File.WriteAllLines(M12.spEquipmentFolder & "Equipment_Team_Pony.dat", {"30", "Old Cones"})
        File.WriteAllLines(M12.spRacesFolder & "Races_ORG_Team_Int.dat", {"30", "Old Flag Race"})
        M12.GP_RaceType = "Pony"
        M12.spFtpPublicPath = "ftp://127.0.0.1:2121/"
        Dialogs.Answered(Sub() M3.WriteGPFile())

        Using f As New frm_Conv34
            f.Show()
            Dialogs.Answered(Sub() RunHandler(f, "btn_Convert_Click"))
        End Using
        ' The log goes to My Documents (under Mono: the home folder, fixed at start); read, then removed.
        Dim log = Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "* v3 - v4 convertion log.txt").Single()
        Dim logged = File.ReadAllText(log)
        File.Delete(log)

        ' The log must record the rename with the exact prefix given here.
        Assert.Contains("Renaming MyList.dat --> RLTP201C3A4F_MyList.dat", logged)

        Assert.Equal({"30", "2 3", "12", "3", "10", "4", "15"}, File.ReadAllLines(M12.spRaceListFolder & "RLTP201C3A4F_MyList.dat"))
        Assert.Single(Directory.GetFiles(M12.spRaceListFolder))
        Assert.False(Directory.Exists((M12.spRaceListFolder & "Team").Replace("\", "/")))
        ' Equipment_* files become Equ_* with their contents kept.
        Assert.Equal("Old Cones", File.ReadAllLines(M12.spEquipmentFolder & "Equ_Team_Pony.dat")(1))
        Assert.True(File.Exists(M12.spEquipmentFolder & "Equ_Ind_Pony.dat"))      'no v3 file for it: the list shipped stays
        ' Races_ORG_* files become Races_* with their contents kept.
        Assert.Equal("Old Flag Race", File.ReadAllLines(M12.spRacesFolder & "Races_Team_Int.dat")(1))
        Assert.Equal(M12.GP_RaceType_FD, File.ReadAllLines(M12.spSystemFolder & "GP.dat")(13))
        Assert.False(File.Exists(M12.spSystemFolder & "LUCs.dat"))

        ' The next start reads the kept start-up parameters without a message.
        M12.spFtpPublicPath = ""
        ' Blanking the path and restarting proves the value comes from the kept GP file, and no
        ' dialog may appear.
        Assert.Empty(Dialogs.Answered(Sub() M1.StartUp()))
        Assert.Equal("ftp://127.0.0.1:2121/", M12.spFtpPublicPath)
    End Sub

    <Fact>
    Public Sub LanguageCreatedAndChosenFromTheMenuGivesTheCompetitionScreenItsTexts()
        StartUpInTempFolder()
        ScoreSheetTests.MakeMainWindow()
        Try
            ' With no name typed, no language file may be created.
            ScoreSheetTests.AnsweredOK(Sub() MenuItem("CreateNewLanguageToolStripMenuItem").PerformClick())     'no name given
            Assert.Empty(Directory.GetFiles(M12.spLanguageFolder))
            ' The extra argument is the name typed into the dialog.
            ScoreSheetTests.AnsweredOK(Sub() MenuItem("CreateNewLanguageToolStripMenuItem").PerformClick(), "Norsk")
            Dim file = Path.Combine(M12.spAppData, "Languages", "Norsk.dat")
            Dim lines = IO.File.ReadAllLines(file)
            Assert.Equal(New M13.Language().F1_lbl_CompName_Text, lines(4))
            lines(3) = "Konkurranse" : lines(4) = "Navn"                      'translated by the user
            IO.File.WriteAllLines(file, lines)

            ' Cancelling the file dialog must leave the default heading.
            FileChosen(Sub() MenuItem("tsmi_ChooseLanguage").PerformClick(), Nothing)          'Cancel
            Assert.Equal(New M13.Language().F1_lbl_Heading_Text, M13.CurrentLanguage.F1_lbl_Heading_Text)
            FileChosen(Sub() MenuItem("tsmi_ChooseLanguage").PerformClick(), file)
            RunHandler(M11.F0, "tsmi_FileCreateNewComp_Click")
            Assert.Equal("Konkurranse", Control(M11.Frm(1, 1), "lbl_Heading").Text)
            Assert.Equal("Navn", Control(M11.Frm(1, 1), "lbl_CompName").Text)
            RunHandler(M11.F0, "tsmi_FileCloseComp_Click")
        Finally
            M11.F0.Dispose()
            M13.CurrentLanguage = New M13.Language
        End Try
    End Sub

    <Fact>
    Public Sub LanguageItemsHandTheChosenLanguageFileAndTheRacesFolderToTheShell()
        StartUpInTempFolder()
        Dim log = ShellLog()
        M12.spCurrentLanguageFile = ""                 'as at start with the default language
        ScoreSheetTests.MakeMainWindow()
        Try
            Dim shown = ScoreSheetTests.AnsweredOK(Sub() MenuItem("tsmi_LguComp").PerformClick())
            Assert.NotEmpty(shown)
            Assert.False(File.Exists(log))
            ' Writing and reading Norsk.dat makes it the current file that tsmi_LguComp hands
            ' over.
            M3.WriteLanguageFile("Norsk.dat")
            Dialogs.Answered(Sub() M3.ReadLanguageFile("Norsk.dat", False))
            MenuItem("tsmi_LguComp").PerformClick()
            MenuItem("tsmi_LguRaces").PerformClick()
        Finally
            M11.F0.Dispose()
        End Try
        ' The test waits for up to 5 s until the Races entry is logged, because the programs are
        ' started after the form is disposed.
        For i = 1 To 50
            If File.Exists(log) AndAlso File.ReadAllText(log).Contains("Races") Then Exit For
            Threading.Thread.Sleep(100)
        Next

        Dim opened = File.ReadAllLines(log)
        Assert.Contains("open: " & Path.Combine(M12.spAppData, "Languages", "Norsk.dat"), opened)
        ' The folder is handed over with a trailing "/".
        Assert.Contains("open: " & Path.Combine(M12.spAppData, "Races") & "/", opened)
    End Sub

    <Fact>
    Public Sub LanguageChosenInStartUpParametersIsReadAtTheNextStartAndAnEmptyFolderOffersNone()
        StartUpInTempFolder()
        M13.CurrentLanguage.F1_lbl_Heading_Text = "Konkurranse"
        M3.WriteLanguageFile("Norsk.dat")
        M13.CurrentLanguage = New M13.Language
        Try
            Using M As New frm_GlobalParameters
                M11.FC2 = M
                M.Show()
                ' The language group must be visible when the folder holds a file to offer.
                Assert.True(Control(M, "gbox_LanguageChoise").Visible)
                CType(Control(M, "rbtn_UseThisLanguage"), RadioButton).Checked = True
                Dim files = CType(Control(M, "cbox_UseThisLanguage"), ComboBox)
                files.SelectedItem = "Norsk.dat"
                Dialogs.Answered(Sub() RunHandler(M, "btn_SaveAll_Click"))
            End Using
            ' The globals are reset so that only StartUp's reading of the saved choice can bring
            ' the text back.
            M12.GP_LanguageChoise = 1 : M12.GP_DefaultLanguageFile = ""
            Dialogs.Answered(Sub() M1.StartUp())
            Assert.Equal("Konkurranse", M13.CurrentLanguage.F1_lbl_Heading_Text)

            File.Delete(M12.spLanguageFolder & "Norsk.dat")
            Using M As New frm_GlobalParameters
                M11.FC2 = M
                M.Show()
                Assert.True(CType(Control(M, "rbtn_UseDefaultLanguage"), RadioButton).Checked)
                Assert.False(Control(M, "rbtn_UseThisLanguage").Enabled)
            End Using
            Assert.Equal(1, M12.GP_LanguageChoise)
        Finally
            M13.CurrentLanguage = New M13.Language
            ' Choice 1 is restored and written so later starts use the default language.
            M12.GP_LanguageChoise = 1
            Dialogs.Answered(Sub() M3.WriteGPFile())
        End Try
    End Sub

    ''' <summary>
    ''' Points M12.spAppData at a new temporary folder and M12.spInstalledFolder at the test base
    ''' directory with a trailing backslash, then runs StartUp, answering any dialogs.
    ''' </summary>
    Private Sub StartUpInTempFolder()
        M12.spAppData = TempFolder()
        M12.spInstalledFolder = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "\"
        Dialogs.Answered(Sub() M1.StartUp())
    End Sub

    ''' <summary>
    ''' Looks up a non-public instance method by name and calls it with Nothing as both sender and
    ''' event arguments. A wrong name fails with a NullReferenceException, because GetMethod then
    ''' returns Nothing.
    ''' </summary>
    Private Shared Sub RunHandler(target As Object, name As String)
        target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {Nothing, Nothing})
    End Sub

    ''' <summary>
    ''' Reads the form's non-public instance property of that name and casts it to Control.
    ''' </summary>
    Private Shared Function Control(form As Form, name As String) As Control
        Return CType(form.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), Control)
    End Function

    ''' <summary>
    ''' Menu items are read from M11.F0, so the main window must exist first.
    ''' </summary>
    Private Shared Function MenuItem(name As String) As ToolStripMenuItem
        Return CType(GetType(frm_Start).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(M11.F0), ToolStripMenuItem)
    End Function

    ''' <summary>Answers the file dialog the action opens with the file given, or Cancel when Nothing.</summary>
    Private Shared Sub FileChosen(action As Action, file As String)
        ' The action opens a modal dialog, and this timer keeps ticking meanwhile to find and
        ' answer it, checking every 50 ms.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' The dialog is the last open form that is neither frm_Start nor an
                               ' MDI child.
                               Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) Not TypeOf x Is frm_Start AndAlso Not x.IsMdiChild)
                               ' The timer keeps polling until the dialog is shown.
                               If f Is Nothing OrElse Not f.Visible Then Return
                               ' Stopping the timer first keeps a later tick from answering twice.
                               t.Stop()
                               ' BeginInvoke defers the typing and clicking until after this tick
                               ' has returned.
                               f.BeginInvoke(New Action(Sub()
                                                            Dim all = AllControls(f)
                                                            ' The file name goes into the first editable combo
                                                            ' box.
                                                            If file IsNot Nothing Then all.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file       'File name
                                                            ' The button is found by its text, "Open" or
                                                            ' "Cancel".
                                                            all.OfType(Of Button).First(Function(b) b.Text = If(file Is Nothing, "Cancel", "Open")).PerformClick()
                                                        End Sub))
                           End Sub
        t.Start()
        Try
            action()
        Finally
            ' The timer is stopped and disposed even if the action throws.
            t.Stop()
            t.Dispose()
        End Try
    End Sub

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        ' Returns every control depth-first, each one before its children.
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>The shell stand-in on the PATH, logging to a new file whose name is returned.</summary>
    Private Shared Function ShellLog() As String
        Dim log = Path.Combine(TempFolder(), "shell.log")
        ' The folder is five levels above the base directory, under stubs/shell. It is put first
        ' on PATH so programs found there win.
        Dim stubs = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "shell"))
        Environment.SetEnvironmentVariable("PATH", stubs & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        ' The programs on that path write to the file named by this variable.
        Environment.SetEnvironmentVariable("SHELL_STANDIN_LOG", log)
        Return log
    End Function

    ''' <summary>An FTP server on this machine for the folder given, with the program's FTP setting pointed at it.</summary>
    Private Class FtpServer
        Implements IDisposable
        Private ReadOnly Server As Process

        Public Sub New(folder As String)
            ' Port 0 makes the system pick a free port. The listener is stopped at once so the
            ' server can bind to it.
            Dim l As New TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Dim port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
            Server = Process.Start(New ProcessStartInfo("/usr/bin/python3", $"-m pyftpdlib -i 127.0.0.1 -p {port} -d {folder}") With {.UseShellExecute = False, .RedirectStandardError = True})
            ' Connections are tried up to 50 times, 100 ms apart, until the server accepts one. A
            ' refused connection throws SocketException.
            For i = 1 To 50
                Try
                    Using c As New TcpClient("127.0.0.1", port)
                        Exit For
                    End Using
                Catch ex As SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            ' The program's FTP settings are pointed at this server with anonymous login.
            M12.spFtpPublicPath = $"ftp://127.0.0.1:{port}/"
            M12.spFtpSite = "anonymous"
            M12.spFtpPwdEncrypted = "anonymous"
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The server process is killed, since it has no other way to stop.
            Server.Kill()
            Server.Dispose()
        End Sub
    End Class

End Class
