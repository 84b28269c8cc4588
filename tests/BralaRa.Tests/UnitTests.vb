Imports System.Reflection
Imports System.Windows.Forms
Imports BralaRa
Imports BralaRa.M3b
Imports OfficeOpenXml

Public Class UnitTests

    ''' <summary>A saved competition of this type, no units yet; the program started on an empty data folder.</summary>
    Private Shared Sub MakeComp(ByVal type As String)
        M12.spAppData = TempFolder()
        M12.spInstalledFolder = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "\"
        Dialogs.Answered(Sub() M1.StartUp())
        Comp.ClearComp460x()
        M12.sp_CompID = "Comp20250401120000000"
        M12.sp_CompFileName = M12.sp_CompID & "_Spring Cup_Arena_20250401.dat"
        M12.spFullPrintFolderName = M12.GP_PrintFolder & M12.sp_CompID & "_Spring Cup_Arena_20250401\"
        Comp.ID = M12.sp_CompID : Comp.Name = "Spring Cup" : Comp.Location = "Arena" : Comp.Duration = "2025"
        Comp.Type = type : Comp.NumSessions = 1
        Comp.FormIsSaved(1) = True : Comp.FormHasMandentoryData(1, 1) = True
        M3.WriteCompFile(M12.sp_CompFileName)
    End Sub

    ''' <summary>The main window as Sub Main makes it, and the third screen opened from its menu.</summary>
    Private Shared Function OpenUnitScreen() As frm_TPI
        M11.F0 = New frm_Start
        M11.MyMdiClient = M11.F0.Controls.OfType(Of MdiClient)().First()
        M11.F0.Show()
        M11.F0.UpdateMainMenuItems9()
        M11.F0.MainMenuStrip.Items.Find("M3", True)(0).PerformClick()
        Return CType(M11.Frm(1, 3), frm_TPI)
    End Function

    Private Shared Function UnitNamed(ByVal name As String) As String
        Return Enumerable.Range(1, Comp.TotNumTPIs).Select(Function(i) Comp.UnitIdFromIndex(i, 1)).FirstOrDefault(Function(u) Comp.UnitName(u) = name)
    End Function

    Private Shared Function Run(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>An entry form (.xlsx): sheet named as the type, A2 the type, B1 = 2 (the long form),
    ''' and one named cell per field; a field's value is its name unless given.</summary>
    Private Shared Sub WriteForm(ByVal file As String, ByVal type As String, ByVal names As IEnumerable(Of String), ByVal values As Dictionary(Of String, String))
        Using pck As New ExcelPackage(New FileInfo(file))
            Dim ws = pck.Workbook.Worksheets.Add(type)
            ws.Cells("A2").Value = type.Replace("Individual", "Ind")
            ws.Cells("B1").Value = 2
            Dim row = 4
            For Each n In names
                ws.Cells(row, 3).Value = If(values.ContainsKey(n), values(n), n)
                pck.Workbook.Names.Add(n, ws.Cells(row, 3))
                row += 1
            Next
            pck.Save()
        End Using
    End Sub

    Private Shared Function TeamNames() As List(Of String)
        Dim names As New List(Of String) From {"TeamName", "TeamColour", "TeamClub", "TeamPhone", "TeamEmail", "TeamNationality", "TeamAddInfo",
                                               "TrainerName", "TrainerClub", "TrainerLicence", "TrainerEmail", "TrainerAge", "TrainerPhone"}
        For i = 1 To 5
            For Each f In {"Name", "Club", "Licence", "Email", "Age", "Phone", "Height", "Weight"} : names.Add("TeamRider" & i & f) : Next
            For Each f In {"Name", "ID", "YearBorn", "Height", "Sex", "Owner"} : names.Add("TeamPony" & i & f) : Next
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
        For Each f In {"RiderName", "Color", "RiderClub", "RiderLicence", "RiderEmail", "RiderAge", "RiderPhone", "RiderHeight", "RiderWeight", "RiderNationality",
                       "PonyName", "PonyID", "PonyYearBorn", "PonyHeight", "PonySex", "PonyOwner", "SupName", "SupPhone", "SupEmail",
                       "GroomName", "GroomPhone", "GroomEmail", "AddInfo", "AP1Name", "AP1Club", "AP2Name", "AP2Club"}
            names.Add("Ind" & f)
        Next
        For i = 1 To 2
            For Each f In {"Name", "Club", "Grade", "Age"} : names.Add("IndAR" & i & f) : Next
        Next
        For Each f In {"Name", "Club", "Licence", "Email", "Age", "Phone"} : names.Add("Trainer" & f) : Next
        Return names
    End Function

    ''' <summary>An Individual entry form (.xls, written by Perl's Spreadsheet::WriteExcel): sheet
    ''' Individual, A2 Ind, the rider in C11, colour C12, pony C16, parent E19, each cell also named.</summary>
    Private Shared Sub WriteXlsForm(ByVal file As String, ByVal rider As String)
        Dim script = "use Spreadsheet::WriteExcel; my $wb = Spreadsheet::WriteExcel->new($ARGV[0]); my $ws = $wb->add_worksheet('Individual');" &
                     "$ws->write('A2', 'Ind'); $ws->write('B1', 1);" &
                     "my %c = (IndRiderName => ['C11', $ARGV[1]], IndColor => ['C12', 'Red'], IndRiderEmail => ['C14', 'r@x.no'], IndRiderAge => ['G11', 12]," &
                     " IndRiderPhone => ['G14', '555'], IndPonyName => ['C16', 'Dobbin'], IndPonyID => ['C17', 'P1'], IndPonyYearBorn => ['E17', 2010]," &
                     " IndPonyHeight => ['G17', 140], IndPonySex => ['G16', 'M'], IndSupName => ['E19', 'Mum'], IndSupPhone => ['E20', '556'], IndSupEmail => ['E21', 'm@x.no']," &
                     " IndAddInfo => ['B23', 'Vegetarian']);" &
                     "for my $n (keys %c) { $ws->write($c{$n}[0], $c{$n}[1]); my ($col, $row) = $c{$n}[0] =~ /([A-Z])(\d+)/; $wb->define_name($n, '=Individual!$' . $col . '$' . $row); } $wb->close();"
        Dim scriptFile = Path.Combine(TempFolder(), "form.pl")
        System.IO.File.WriteAllText(scriptFile, script)
        Process.Start(New ProcessStartInfo("perl", """" & scriptFile & """ """ & file & """ """ & rider & """") With {.UseShellExecute = False}).WaitForExit()
    End Sub

    <Fact>
    Public Sub ReadingAFolderOfIndividualFormsTakesXlsAndXlsxAndSkipsATeamForm()
        MakeComp("Ind")
        Dim f = OpenUnitScreen()
        Dim folder = TempFolder()
        WriteForm(Path.Combine(folder, "anna.xlsx"), "Individual", IndNames(), New Dictionary(Of String, String) From {{"IndRiderName", "Anna"}})
        WriteXlsForm(Path.Combine(folder, "bert.xls"), "Bert")
        WriteForm(Path.Combine(folder, "team.xlsx"), "Team", TeamNames(), New Dictionary(Of String, String))
        Dim messages(7) As String

        Dialogs.Answered(Sub() Run(f, "Read_Ind_RegForms", folder, messages))

        Assert.Equal("IndPonyOwner", Comp.PonyOwner(UnitNamed("Anna"), 1))
        Assert.Equal("IndAR2Grade", Comp.AssRefLevel(UnitNamed("Anna"), 2))
        Dim bert = UnitNamed("Bert")
        Assert.Equal("Dobbin", Comp.PonyName(bert, 1))
        Assert.Equal("Mum", Comp.GuardianName(bert, 1))
        Assert.Equal(2, Comp.TotNumTPIs)
        Assert.Contains("team.xlsx", messages(7))
        M11.F0.Close()
    End Sub

    <Fact>
    Public Sub ReadingAFolderOfPairFormsAddsEachPairWithBothRiders()
        MakeComp("Pair")
        Dim f = OpenUnitScreen()
        Dim folder = TempFolder()
        Dim names As New List(Of String) From {"PairUnit", "PairColor", "PairAddInfo"}
        For i = 1 To 2
            For Each n In {"Rider" & i & "Name", "Rider" & i & "Email", "Rider" & i & "Age", "Rider" & i & "Phone", "Pony" & i & "Name", "Sup" & i & "Name", "Sup" & i & "Phone", "Sup" & i & "Email"}
                names.Add("Pair" & n)
            Next
        Next
        WriteForm(Path.Combine(folder, "pa.xlsx"), "Pair", names, New Dictionary(Of String, String) From {{"PairUnit", "Duo"}})
        WriteForm(Path.Combine(folder, "pb.xlsx"), "Pair", names, New Dictionary(Of String, String) From {{"PairUnit", "Trio"}})
        Dim messages(7) As String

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
        Dialogs.Answered(Sub() Run(f, "Read_Team_RegForms", folder, messages))
        M3.WriteCompFile(M12.sp_CompFileName)
        Comp.ClearComp460x()

        ReDim M11.CC(1)
        Dim ok As Boolean
        Dialogs.Answered(Sub() M3.xReadCompFile(M12.sp_CompFileName, M11.CC(1), ok))

        Assert.True(ok)
        Dim alpha = UnitNamed("Alpha")
        Assert.Equal("TeamRider4Name", Comp.RiderName(alpha, 4))
        Assert.Equal("TeamPony3Sex", Comp.PonySex(alpha, 3))
        Assert.Equal("TrainerPhone", Comp.TrainerPhone(alpha))
        Assert.Equal("TeamSup2Name", Comp.GuardianName(alpha, 2))
        Assert.Equal("TeamGroom5Email", Comp.GroomEmail(alpha, 5))
        Assert.Equal("TeamAP1Club", Comp.ArenaPartyClub(alpha, 1))
        Assert.Equal("TeamAR2Age", Comp.AssRefAge(alpha, 2))
        Assert.Equal("TeamColour", Comp.RidingColor(alpha))
        Assert.Equal("TeamNationality", Comp.Nationality(alpha, 1))
        M11.F0.Close()
    End Sub

    <Fact>
    Public Sub ReadingAFolderOfTeamFormsAddsEachTeamWithItsPeopleAndSkipsAFormOfAnotherType()
        MakeComp("Team")
        Dim f = OpenUnitScreen()
        Dim folder = TempFolder()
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
        Assert.Contains("single.xlsx", messages(7))
        M11.F0.Close()
    End Sub

End Class
