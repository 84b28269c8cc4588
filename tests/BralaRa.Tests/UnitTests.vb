Imports System.Reflection
Imports System.Windows.Forms
Imports BralaRa
Imports BralaRa.M3b
Imports OfficeOpenXml

<FinalizedFirst>
Public Class UnitTests

    ''' <summary>A saved competition of this type, no units yet; the program started on an empty data folder.</summary>
    Private Shared Sub MakeComp(ByVal type As String)
        ' Each call gets its own temporary data folder and a fresh start-up, so units or files
        ' from an earlier test cannot carry over.
        M12.spAppData = TempFolder()
        M12.spInstalledFolder = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "\"
        Dialogs.Answered(Sub() M1.StartUp())
        Comp.ClearComp460x()
        ' The file name, print folder and short-list PDF path all share the stem built from this
        ' id, so SavedLines and the PDF lookup depend on these values staying in step.
        M12.sp_CompID = "Comp20250401120000000"
        M12.sp_CompFileName = M12.sp_CompID & "_Spring Cup_Arena_20250401.dat"
        M12.GP_PrintFolder = M12.spAppData & "\Prints\"
        M12.spFullPrintFolderName = M12.GP_PrintFolder & M12.sp_CompID & "_Spring Cup_Arena_20250401\"
        Comp.ID = M12.sp_CompID : Comp.Name = "Spring Cup" : Comp.Location = "Arena" : Comp.Duration = "2025"
        Comp.Type = type : Comp.NumSessions = 1
        ' Both flags are set before WriteCompFile, so they are stored with the competition.
        Comp.FormIsSaved(1) = True : Comp.FormHasMandentoryData(1, 1) = True
        M3.WriteCompFile(M12.sp_CompFileName)
    End Sub

    ''' <summary>The main window as Sub Main makes it, and the third screen opened from its menu.</summary>
    Private Shared Function OpenUnitScreen() As frm_TPI
        M11.F0 = New frm_Start
        ' The MdiClient is taken from the window's own controls and stored before the menu is
        ' used, because the screen opened from the menu becomes a child of the main window.
        M11.MyMdiClient = M11.F0.Controls.OfType(Of MdiClient)().First()
        M11.F0.Show()
        M11.F0.UpdateMainMenuItems9()
        ' Find with True searches sub-menus too, and the first item named "M3" is clicked as a
        ' user would click it.
        M11.F0.MainMenuStrip.Items.Find("M3", True)(0).PerformClick()
        ' The cast throws if slot (1, 3) holds any other form type, so a changed menu layout fails
        ' here.
        Return CType(M11.Frm(1, 3), frm_TPI)
    End Function

    Private Shared Function UnitNamed(ByVal name As String) As String
        ' Maps unit indices 1 to TotNumTPIs through column 1 to ids and returns the first id whose
        ' name matches. It returns Nothing when no name matches or there are no units. For
        ' example, with units A, B and C, "B" gives UnitIdFromIndex(2, 1).
        Return Enumerable.Range(1, Comp.TotNumTPIs).Select(Function(i) Comp.UnitIdFromIndex(i, 1)).FirstOrDefault(Function(u) Comp.UnitName(u) = name)
    End Function

    Private Shared Function Run(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        ' Reflection lets the tests call the screen's private handlers directly. A name that is
        ' not found leaves GetMethod returning Nothing, so Invoke then throws. Exceptions raised
        ' inside the method arrive wrapped in TargetInvocationException.
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>An entry form (.xlsx): sheet named as the type, A2 the type, B1 = 2 (the long form),
    ''' and one named cell per field; a field's value is its name unless given.</summary>
    Private Shared Sub WriteForm(ByVal file As String, ByVal type As String, ByVal names As IEnumerable(Of String), ByVal values As Dictionary(Of String, String))
        ' EPPlus creates the file when Save is called on a package opened over a path that does
        ' not exist yet.
        Using pck As New ExcelPackage(New FileInfo(file))
            Dim ws = pck.Workbook.Worksheets.Add(type)
            ' Only "Individual" is shortened, to "Ind"; "Team" and "Pair" are written to A2
            ' unchanged.
            ws.Cells("A2").Value = type.Replace("Individual", "Ind")
            ws.Cells("B1").Value = 2
            ' Fields run down column C from row 4, one per row, so the third name lands in C6.
            ' Each field also gets a workbook-level name pointing at its cell.
            Dim row = 4
            For Each n In names
                ' An unset field holds its own name, which is why the assertions expect values
                ' such as "IndPonyOwner" or "TeamAR1Grade".
                ws.Cells(row, 3).Value = If(values.ContainsKey(n), values(n), n)
                pck.Workbook.Names.Add(n, ws.Cells(row, 3))
                row += 1
            Next
            pck.Save()
        End Using
    End Sub

    Private Shared Function TeamNames() As List(Of String)
        ' The list holds 13 team and trainer fields, then 20 per rider slot for five slots, then 6
        ' per slot for two slots: 125 names in all.
        Dim names As New List(Of String) From {"TeamName", "TeamColour", "TeamClub", "TeamPhone", "TeamEmail", "TeamNationality", "TeamAddInfo",
                                               "TrainerName", "TrainerClub", "TrainerLicence", "TrainerEmail", "TrainerAge", "TrainerPhone"}
        For i = 1 To 5
            For Each f In {"Name", "Club", "Licence", "Email", "Age", "Phone", "Height", "Weight"} : names.Add("TeamRider" & i & f) : Next
            For Each f In {"Name", "ID", "YearBorn", "Height", "Sex", "Owner"} : names.Add("TeamPony" & i & f) : Next
            ' Supporter and groom names interleave field by field: TeamSup1Name, TeamGroom1Name,
            ' TeamSup1Phone and so on.
            For Each f In {"Name", "Phone", "Email"} : names.Add("TeamSup" & i & f) : names.Add("TeamGroom" & i & f) : Next
        Next
        For i = 1 To 2
            names.Add("TeamAP" & i & "Name") : names.Add("TeamAP" & i & "Club")
            For Each f In {"Name", "Club", "Grade", "Age"} : names.Add("TeamAR" & i & f) : Next
        Next
        Return names
    End Function

    Private Shared Function IndNames() As List(Of String)
        Dim names As New List(Of String)
        ' 27 fields take the "Ind" prefix, 8 more come from the two IndAR slots and 6 trainer
        ' fields follow, giving 41 names.
        For Each f In {"RiderName", "Color", "RiderClub", "RiderLicence", "RiderEmail", "RiderAge", "RiderPhone", "RiderHeight", "RiderWeight", "RiderNationality",
                       "PonyName", "PonyID", "PonyYearBorn", "PonyHeight", "PonySex", "PonyOwner", "SupName", "SupPhone", "SupEmail",
                       "GroomName", "GroomPhone", "GroomEmail", "AddInfo", "AP1Name", "AP1Club", "AP2Name", "AP2Club"}
            names.Add("Ind" & f)
        Next
        For i = 1 To 2
            For Each f In {"Name", "Club", "Grade", "Age"} : names.Add("IndAR" & i & f) : Next
        Next
        ' The trainer fields carry no "Ind" prefix, unlike every other individual field.
        For Each f In {"Name", "Club", "Licence", "Email", "Age", "Phone"} : names.Add("Trainer" & f) : Next
        Return names
    End Function

    ''' <summary>An Individual entry form (.xls, written by Perl's Spreadsheet::WriteExcel): sheet
    ''' Individual, A2 Ind, the rider in C11, colour C12, pony C16, parent E19, each cell also named.</summary>
    Private Shared Sub WriteXlsForm(ByVal file As String, ByVal rider As String)
        ' B1 is written as 1 here rather than 2 as in WriteForm. Each cell reference is split by a
        ' regex into one column letter and a row number, and those become an absolute name such as
        ' =Individual!$C$11, so only single-letter columns fit.
        Dim script = "use Spreadsheet::WriteExcel; my $wb = Spreadsheet::WriteExcel->new($ARGV[0]); my $ws = $wb->add_worksheet('Individual');" &
                     "$ws->write('A2', 'Ind'); $ws->write('B1', 1);" &
                     "my %c = (IndRiderName => ['C11', $ARGV[1]], IndColor => ['C12', 'Red'], IndRiderEmail => ['C14', 'r@x.no'], IndRiderAge => ['G11', 12]," &
                     " IndRiderPhone => ['G14', '555'], IndPonyName => ['C16', 'Dobbin'], IndPonyID => ['C17', 'P1'], IndPonyYearBorn => ['E17', 2010]," &
                     " IndPonyHeight => ['G17', 140], IndPonySex => ['G16', 'M'], IndSupName => ['E19', 'Mum'], IndSupPhone => ['E20', '556'], IndSupEmail => ['E21', 'm@x.no']," &
                     " IndAddInfo => ['B23', 'Vegetarian']);" &
                     "for my $n (keys %c) { $ws->write($c{$n}[0], $c{$n}[1]); my ($col, $row) = $c{$n}[0] =~ /([A-Z])(\d+)/; $wb->define_name($n, '=Individual!$' . $col . '$' . $row); } $wb->close();"
        Dim scriptFile = Path.Combine(TempFolder(), "form.pl")
        System.IO.File.WriteAllText(scriptFile, script)
        ' The script path, output file and rider go in as quoted arguments, $ARGV[0] to $ARGV[2]
        ' from the script's view. UseShellExecute False starts perl straight from PATH, and
        ' WaitForExit ensures the file is finished before Written checks it.
        Process.Start(New ProcessStartInfo("perl", """" & scriptFile & """ """ & file & """ """ & rider & """") With {.UseShellExecute = False}).WaitForExit()
        Written(file)
    End Sub

    ''' <summary>Fails at once when perl wrote no file, instead of leaving the program's file dialog waiting.</summary>
    Private Shared Sub Written(ByVal file As String)
        Assert.True(System.IO.File.Exists(file), file & " was not written: perl needs Debian's libspreadsheet-writeexcel-perl")
    End Sub

    <Fact>
    Public Sub ReadingAFolderOfIndividualFormsTakesXlsAndXlsxAndSkipsATeamForm()
        ' An "Ind" competition, so the individual forms match and the team form in the same folder
        ' does not.
        MakeComp("Ind")
        Dim f = OpenUnitScreen()
        Dim folder = TempFolder()
        WriteForm(Path.Combine(folder, "anna.xlsx"), "Individual", IndNames(), New Dictionary(Of String, String) From {{"IndRiderName", "Anna"}})
        WriteXlsForm(Path.Combine(folder, "bert.xls"), "Bert")
        WriteForm(Path.Combine(folder, "team.xlsx"), "Team", TeamNames(), New Dictionary(Of String, String))
        ' Eight report slots, 0 to 7, for the reader to fill. Here the skipped team form is
        ' expected in slot 7.
        Dim messages(7) As String

        Dialogs.Answered(Sub() Run(f, "Read_Ind_RegForms", folder, messages))

        ' The xlsx form's unset fields read back as their own names, which shows IndAR2Grade lands
        ' in AssRefLevel slot 2.
        Assert.Equal("IndPonyOwner", Comp.PonyOwner(UnitNamed("Anna"), 1))
        Assert.Equal("IndAR2Grade", Comp.AssRefLevel(UnitNamed("Anna"), 2))
        Dim bert = UnitNamed("Bert")
        ' These values come from the perl script's fixed cells, proving the .xls path reads named
        ' cells too.
        Assert.Equal("Dobbin", Comp.PonyName(bert, 1))
        Assert.Equal("Mum", Comp.GuardianName(bert, 1))
        ' Exactly two units: the team form added none.
        Assert.Equal(2, Comp.TotNumTPIs)
        Assert.Contains("team.xlsx", messages(7))
        M11.F0.Close()
    End Sub

    <Fact>
    Public Sub ReadingAFolderOfPairFormsAddsEachPairWithBothRiders()
        MakeComp("Pair")
        Dim f = OpenUnitScreen()
        Dim folder = TempFolder()
        ' 3 unit-level fields plus 8 per rider for two riders gives 19 names.
        Dim names As New List(Of String) From {"PairUnit", "PairColor", "PairAddInfo"}
        For i = 1 To 2
            For Each n In {"Rider" & i & "Name", "Rider" & i & "Email", "Rider" & i & "Age", "Rider" & i & "Phone", "Pony" & i & "Name", "Sup" & i & "Name", "Sup" & i & "Phone", "Sup" & i & "Email"}
                names.Add("Pair" & n)
            Next
        Next
        ' The two forms differ only in PairUnit, so each unit is told apart by that name alone.
        WriteForm(Path.Combine(folder, "pa.xlsx"), "Pair", names, New Dictionary(Of String, String) From {{"PairUnit", "Duo"}})
        WriteForm(Path.Combine(folder, "pb.xlsx"), "Pair", names, New Dictionary(Of String, String) From {{"PairUnit", "Trio"}})
        Dim messages(7) As String

        ' The general reader is used here, and it is expected to take Pair forms into a Pair
        ' competition.
        Dialogs.Answered(Sub() Run(f, "Read_All_RegForms", folder, messages))

        Assert.Equal(2, Comp.TotNumTPIs)
        Assert.Equal("PairRider2Name", Comp.RiderName(UnitNamed("Trio"), 2))
        Assert.Equal("PairSup1Email", Comp.GuardianEmail(UnitNamed("Duo"), 1))
        M11.F0.Close()
    End Sub

    <Fact>
    Public Sub UnitsReadFromFormsComeBackWhenTheCompetitionFileIsReadAgain()
        MakeComp("Team")
        Dim f = OpenUnitScreen()
        Dim folder = TempFolder()
        WriteForm(Path.Combine(folder, "alpha.xlsx"), "Team", TeamNames(), New Dictionary(Of String, String) From {{"TeamName", "Alpha"}})
        Dim messages(7) As String
        ' The units are read from the forms and saved, then the competition is cleared so the
        ' re-read below is their only source.
        Dialogs.Answered(Sub() Run(f, "Read_Team_RegForms", folder, messages))
        M3.WriteCompFile(M12.sp_CompFileName)
        Comp.ClearComp460x()

        ' ReDim makes index 1 exist before that element is passed to the read.
        ReDim M11.CC(1)
        Dim ok As Boolean
        ' The lambda captures ok, so the read's ByRef write lands in the shared closure variable
        ' and is visible after the call.
        Dialogs.Answered(Sub() M3.xReadCompFile(M12.sp_CompFileName, M11.CC(1), ok))

        Assert.True(ok)
        Dim alpha = UnitNamed("Alpha")
        ' Each assertion takes a different group of people and a different slot, so a field lost
        ' on either the write or the read shows up here.
        Assert.Equal("TeamRider4Name", Comp.RiderName(alpha, 4))
        Assert.Equal("TeamPony3Sex", Comp.PonySex(alpha, 3))
        Assert.Equal("TrainerPhone", Comp.TrainerPhone(alpha))
        Assert.Equal("TeamSup2Name", Comp.GuardianName(alpha, 2))
        Assert.Equal("TeamGroom5Email", Comp.GroomEmail(alpha, 5))
        Assert.Equal("TeamAP1Club", Comp.ArenaPartyClub(alpha, 1))
        Assert.Equal("TeamAR2Age", Comp.AssRefAge(alpha, 2))
        ' TeamColour is expected in RidingColor and TeamNationality in Nationality slot 1.
        Assert.Equal("TeamColour", Comp.RidingColor(alpha))
        Assert.Equal("TeamNationality", Comp.Nationality(alpha, 1))
        M11.F0.Close()
    End Sub

    <Fact>
    Public Sub AFileWithoutExtensionInTheFormsFolderIsSkipped()
        MakeComp("Team")
        Dim f = OpenUnitScreen()
        Dim folder = TempFolder()
        WriteForm(Path.Combine(folder, "alpha.xlsx"), "Team", TeamNames(), New Dictionary(Of String, String) From {{"TeamName", "Alpha"}})
        ' An empty file with no extension sits beside the form; the count of one shows it was
        ' passed over without adding a unit.
        System.IO.File.WriteAllText(Path.Combine(folder, "notes"), "")
        Dim messages(7) As String

        Dialogs.Answered(Sub() Run(f, "Read_Team_RegForms", folder, messages))

        Assert.Equal(1, Comp.TotNumTPIs)
        M11.F0.Close()
    End Sub

    <Fact>
    Public Sub ReadingAFolderOfTeamFormsAddsEachTeamWithItsPeopleAndSkipsAFormOfAnotherType()
        MakeComp("Team")
        Dim f = OpenUnitScreen()
        Dim folder = TempFolder()
        ' Only TeamRider2Name is overridden, so rider 2 reads "Bea" while every other field keeps
        ' its own name.
        WriteForm(Path.Combine(folder, "alpha.xlsx"), "Team", TeamNames(), New Dictionary(Of String, String) From {{"TeamName", "Alpha"}, {"TeamRider2Name", "Bea"}})
        WriteForm(Path.Combine(folder, "bravo.xlsx"), "Team", TeamNames(), New Dictionary(Of String, String) From {{"TeamName", "Bravo"}})
        WriteForm(Path.Combine(folder, "single.xlsx"), "Individual", IndNames(), New Dictionary(Of String, String))
        Dim messages(7) As String

        Dialogs.Answered(Sub() Run(f, "Read_Team_RegForms", folder, messages))

        Assert.Equal(2, Comp.TotNumTPIs)
        Dim alpha = UnitNamed("Alpha")
        Assert.NotNull(UnitNamed("Bravo"))
        Assert.Equal("Bea", Comp.RiderName(alpha, 2))
        Assert.Equal("TeamPony5Owner", Comp.PonyOwner(alpha, 5))
        Assert.Equal("TrainerName", Comp.TrainerName(alpha))
        Assert.Equal("TeamGroom3Name", Comp.GroomName(alpha, 3))
        Assert.Equal("TeamAP2Name", Comp.ArenaPartyName(alpha, 2))
        Assert.Equal("TeamAR1Grade", Comp.AssRefLevel(alpha, 1))
        ' The individual form is reported in slot 7, as the team form was in the individual test.
        Assert.Contains("single.xlsx", messages(7))
        M11.F0.Close()
    End Sub

    <Fact>
    Public Sub ATeamSheetMarkedInA2AsAPairFormIsSkippedAsTheWrongType()
        MakeComp("Team")
        Dim f = OpenUnitScreen()
        Dim folder = TempFolder()
        Dim form = Path.Combine(folder, "duo.xlsx")
        WriteForm(form, "Team", TeamNames(), New Dictionary(Of String, String) From {{"TeamName", "Duo"}})
        ' The workbook is reopened and A2 overwritten with "Pair" while the sheet keeps the name
        ' "Team". Rejecting it shows A2, not the sheet name, decides the form's type.
        Using pck As New ExcelPackage(New FileInfo(form))
            pck.Workbook.Worksheets(1).Cells("A2").Value = "Pair"
            pck.Save()
        End Using
        Dim messages(7) As String

        Dialogs.Answered(Sub() Run(f, "Read_Team_RegForms", folder, messages))

        Assert.Equal(0, Comp.TotNumTPIs)
        ' This rejection is reported in slot 5, not slot 7 as for a sheet of another type.
        Assert.Contains("duo.xlsx", messages(5))
        M11.F0.Close()
    End Sub

    ''' <summary>
    ''' Runs program code while a timer answers each window but the main window and the screens in
    ''' it: answer(form) may fill the window and returns True when it handled it; otherwise its OK
    ''' (or Yes - Save, Open) button is clicked, or it is closed. Returns the windows' texts.
    ''' </summary>
    Private Shared Function AnsweredWith(ByVal action As Action, ByVal answer As Func(Of Form, Boolean)) As List(Of String)
        Dim seen As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread, so it fires while modal dialogs inside the
        ' action pump messages. Every still-open window is answered again on each 50 ms tick.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' ToList copies the open forms first, because answer(f) may open or
                               ' close windows while the loop runs.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   ' A window disabled under its own modal child is skipped, so
                                   ' only the topmost dialog gets answered.
                                   If TypeOf f Is frm_Start OrElse f.IsMdiChild OrElse Not f.Visible OrElse Not f.Enabled Then Continue For
                                   ' Each entry starts with the window title and goes on with the
                                   ' text of every nested control.
                                   seen.Add(f.Text & ": " & String.Join(" ", AllControls(f).Select(Function(c) c.Text)))
                                   If answer(f) Then Continue For
                                   Dim ok = AllControls(f).OfType(Of Button).FirstOrDefault(Function(b) b.Enabled AndAlso b.Visible AndAlso (b.Text = "OK" OrElse b.Text.StartsWith("Yes") OrElse b.Text = "Open"))
                                   ' BeginInvoke defers the click or close until the tick handler
                                   ' returns, so a modal loop the click starts does not run inside
                                   ' the tick.
                                   If ok IsNot Nothing Then f.BeginInvoke(New Action(AddressOf ok.PerformClick)) Else f.BeginInvoke(New Action(AddressOf f.Close))
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            ' The timer is stopped and disposed even if the action throws, so no later tick
            ' answers another test's windows.
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    Private Shared Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        ' Walks depth-first, each control before its descendants. The sequence is lazy, so each
        ' enumeration reads the current controls again.
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>Units added on the open screen as the list reader adds them (a new id, a name,
    ''' rider 1), saved, and unit 1 shown.</summary>
    Private Shared Sub AddUnits(ByVal f As frm_TPI, ParamArray names() As String)
        For Each n In names
            ' Ids come out in the order the units are added; the move test relies on this when it
            ' expects "u1", "u2" and "u3".
            Dim id = Comp.NextFreeUnitID()
            Comp.AddNewUniqueUnitID(id)
            Comp.UnitName(id) = n
            Comp.RiderName(id, 1) = n & " rider"
        Next
        ' The competition is saved before the button panel is rebuilt.
        M3.WriteCompFile(M12.sp_CompFileName)
        Run(f, "CreateTpiButtonPanel")
        ' Find searches nested controls, and the first Button named "1" is passed to the focus
        ' handler as its sender.
        Run(f, "Handler_btn_TpiNum_GotFocus", f.Controls.Find("1", True).OfType(Of Button).First(), EventArgs.Empty)
    End Sub

    Private Shared Function SavedLines() As String()
        ' The assertions match whole lines of the form "Field, Key=id.slot, Value=text".
        Return System.IO.File.ReadAllLines(M12.spCompFolder & M12.sp_CompFileName)
    End Function

    <Fact>
    Public Sub ARiderTypedOnTheScreenAndAUnitMovedAreSavedInTheCompetitionFile()
        MakeComp("Team")
        Dim f = OpenUnitScreen()
        AddUnits(f, "Alpha", "Bravo", "Charlie")
        Dim rider2 = CType(f.Controls.Find("RiderName.2", True)(0), TextBox)

        ' The mouse-down, text change and Leave follow the order of a user clicking, typing and
        ' leaving the box. The test expects the Leave to store the value and save it.
        Run(f, "CommonHandler_tbox_SubData_MouseDown", rider2, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        rider2.Text = "Berit"
        Run(f, "CommonHandler_tbox_SubData_Leave", rider2, EventArgs.Empty)
        ' Opening the move for unit 3: an empty position list is reported as handled, so no button
        ' is clicked; otherwise the first position is selected and OK is clicked. Moving unit 3
        ' first gives the order u3, u1, u2.
        AnsweredWith(Sub() Run(f, "ProcessUserInputMoveTPI", 3),
                     Function(w)
                         If TypeOf w IsNot frm_MoveTPI Then Return False
                         Dim pos = AllControls(w).OfType(Of ComboBox).First()
                         If pos.Items.Count = 0 Then Return True
                         If pos.SelectedIndex < 0 Then pos.SelectedIndex = 0
                         Return False
                     End Function)
        Dim saved = SavedLines()
        M11.F0.Close()

        Assert.Contains("RiderName, Key=u1.2, Value=Berit", saved)
        ' The saved order is the value after the last "=" on each UnitID line, in file order.
        Assert.Equal({"u3", "u1", "u2"}, saved.Where(Function(l) l.StartsWith("UnitID,")).Select(Function(l) l.Split("="c).Last()).ToArray())
    End Sub

    <Fact>
    Public Sub MovingAUnitWithNoNewPositionChosenKeepsTheDialogOpenAndTheOrder()
        MakeComp("Team")
        Dim f = OpenUnitScreen()
        AddUnits(f, "Alpha", "Bravo")
        Dim tries = 0

        ' On the first sight the move dialog returns False, so OK is clicked with no position
        ' chosen. The dialog is expected to stay open behind a warning. On a later tick it is
        ' cancelled by setting DialogResult, which closes a modal form.
        Dim seen = AnsweredWith(Sub() Run(f, "ProcessUserInputMoveTPI", 2),
                                Function(w)
                                    If TypeOf w IsNot frm_MoveTPI Then Return False
                                    tries += 1
                                    If tries = 1 Then Return False
                                    CType(w, frm_MoveTPI).DialogResult = DialogResult.Cancel
                                    Return True
                                End Function)
        Dim first = Comp.UnitIdFromIndex(1, 1)
        M11.F0.Close()

        ' Seen entries begin with the window title, so StartsWith picks out the warning window by
        ' its title.
        Assert.Contains(seen, Function(s) s.StartsWith("Invalied Values"))
        ' The cancelled move leaves u1 first.
        Assert.Equal("u1", first)
    End Sub

    ''' <summary>A list of units, one a row under a header (.xls, Spreadsheet::WriteExcel).</summary>
    Private Shared Function WriteUnitList(ByVal rows As String) As String
        Dim file = Path.Combine(TempFolder(), "list.xls")
        ' Rows are split on ";" and cells on ","; the -1 limit keeps trailing empty cells. Row 0
        ' becomes the header row.
        Dim script = "use Spreadsheet::WriteExcel; my $wb = Spreadsheet::WriteExcel->new($ARGV[0]); my $ws = $wb->add_worksheet('List'); my $r = 0;" &
                     "for my $line (split /;/, $ARGV[1]) { my $c = 0; for my $v (split /,/, $line, -1) { $ws->write($r, $c++, $v) } $r++ } $wb->close();"
        Dim scriptFile = Path.Combine(TempFolder(), "list.pl")
        System.IO.File.WriteAllText(scriptFile, script)
        Process.Start(New ProcessStartInfo("perl", """" & scriptFile & """ """ & file & """ """ & rows & """") With {.UseShellExecute = False}).WaitForExit()
        Written(file)
        Return file
    End Function

    <Fact>
    Public Sub ReadingTeamsFromAListAddsEachRowWithItsTrainerRidersAndPonies()
        MakeComp("Team")
        ' Rows: a header, a full Delta row, Echo with rider 2 and pony 2 empty, an all-empty row,
        ' then a row with only a name. The test expects two units, so neither the empty row nor
        ' the one after it is added.
        Dim list = WriteUnitList("Team,Colour,Trainer,Rider 1,Pony 1,Rider 2,Pony 2;Delta,Yellow,Tom,Dan,Dusty,Dora,Daisy;Echo,Purple,Una,Eli,Ember,,;,,,,;Late,,,,")
        Dim f = OpenUnitScreen()

        ' The file dialog's window is not among the open forms: it is reached through the dialog.
        Dim ofd = CType(f.GetType().GetProperty("ofd_ReadUKSheet", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), FileDialog)
        ' The dialog's window is read by reflection from FileDialog's non-public field named
        ' "form", so the timer can see whether it is visible.
        Dim ofdForm = CType(GetType(FileDialog).GetField("form", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ofd), Form)
        AnsweredWith(Sub() CType(f.Controls.Find("btn_ReadUKForm", True)(0), Button).PerformClick(),
                     Function(w)
                         If TypeOf w Is frm_UKread Then
                             ' Like "#" matches names that are exactly one digit, and CInt(c.Name)
                             ' <= 7 leaves out 8 and 9. Checking "Use Header" makes the reader
                             ' treat row 0 as column titles.
                             w.Controls.OfType(Of CheckBox)().Where(Function(c) c.Name Like "#" AndAlso CInt(c.Name) <= 7).ToList().ForEach(Sub(c) c.Checked = True)
                             AllControls(w).OfType(Of CheckBox)().First(Function(c) c.Text.StartsWith("Use Header")).Checked = True
                         End If
                         If ofdForm.Visible Then
                             ' The list path goes into the combo box whose text is
                             ' "OpenFileDialog1", and Open is clicked later through BeginInvoke.
                             ' Returning False lets the timer also click OK on the read window.
                             AllControls(ofdForm).OfType(Of ComboBox)().First(Function(c) c.Text = "OpenFileDialog1").Text = list
                             ofdForm.BeginInvoke(New Action(AddressOf AllControls(ofdForm).OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick))
                         End If
                         Return False
                     End Function)

        Assert.Equal(2, Comp.TotNumTPIs)
        Dim delta = UnitNamed("Delta")
        Assert.Equal("Yellow", Comp.RidingColor(delta))
        Assert.Equal("Tom", Comp.TrainerName(delta))
        Assert.Equal("Dora", Comp.RiderName(delta, 2))
        Assert.Equal("Daisy", Comp.PonyName(delta, 2))
        Assert.Equal("Ember", Comp.PonyName(UnitNamed("Echo"), 1))
        ' Checking the saved lines proves the listed units were written to the competition file.
        Assert.Contains("UnitName, Key=" & delta & ", Value=Delta", SavedLines())
        M11.F0.Close()
    End Sub

    <Fact>
    Public Sub TheShortListPrintsEachUnitNameOnThePage()
        MakeComp("Team")
        Dim f = OpenUnitScreen()
        AddUnits(f, "Alpha", "Bravo")

        ' The answer always returns False, so every window the print shows gets OK or is closed.
        AnsweredWith(Sub() Run(f, "btn_PrintShort_Click", f, EventArgs.Empty), Function(w) False)
        Dim pdf = M12.spFullPrintFolderName & "Short list.pdf"
        ' The path is given with forward slashes, and "-" sends pdftotext's layout text to
        ' standard output. It is read to the end before WaitForExit, so a full pipe cannot stall
        ' the process.
        Dim p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf.Replace("\", "/") & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        M11.F0.Close()

        ' (?s) lets "." span line breaks. Both names must appear in the order they were added,
        ' separated only by whitespace, and be followed by the given text.
        Assert.Matches("(?s)Registrated teams.*Alpha\s+Bravo\s+SyveVel", text)
    End Sub

End Class
