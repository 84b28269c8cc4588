Imports System.Windows.Forms
Imports BralaRa

''' <summary>
''' The competition jobs of the File menu: create, save, close, open from the last-used list,
''' delete, import, export, backup and restore.
''' </summary>
<FinalizedFirst>
Public Class CompetitionTests
    Implements IDisposable

    ''' <summary>The start as M1.Main makes it, on a new data folder, without the message loop.</summary>
    Private Shared Sub StartProgram()
        ' Each start gets a fresh, empty temporary data folder, so no competition, list or backup
        ' from an earlier test is seen.
        M12.spAppData = TempFolder()
        M12.spInstalledFolder = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "\"
        ' StartUp runs inside Answered, so any window it opens is closed by that timer instead of
        ' blocking the test in a modal loop.
        Dialogs.Answered(Sub() M1.StartUp())
        ' The factory default was made from the folder the module started with.
        M12.GP_BackupFolder = M12.spAppData & "\Backup\"
        F0 = New frm_Start
        ' First throws if the main window has no MdiClient among its direct controls, so a start
        ' without one fails here.
        MyMdiClient = F0.Controls.OfType(Of MdiClient)().First()
        ' The last-used menu items are built before Show, so the menu tree that MenuItem searches
        ' already holds them.
        F0.Create_LUC_MenuItems2("CreateAll")
        F0.Show()
        ' Each test starts from the state this close action leaves.
        MenuItem("tsmi_FileCloseComp").PerformClick()
    End Sub

    ''' <summary>The main window closes as on Exit, so no test leaves it open for the next.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit makes a new instance of this class for each test and disposes it afterwards, so
        ' this runs once per test and closes the shared F0.
        F0.Close()
    End Sub

    Private Shared Function MenuItem(name As String) As ToolStripItem
        ' The search covers every nested item of the first MenuStrip and matches on Name, not on
        ' the shown text; First throws if nothing matches, which fails the test.
        Return Items(F0.Controls.OfType(Of MenuStrip)().First().Items).First(Function(i) i.Name = name)
    End Function

    Private Shared Function Items(list As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
        ' Flattening is depth-first with each item before its drop-down items: a File menu holding
        ' Create and Close gives File, Create, Close. Items that are not menu items, such as
        ' separators, add only themselves.
        Return list.Cast(Of ToolStripItem).SelectMany(Function(i) {i}.Concat(If(TypeOf i Is ToolStripMenuItem, Items(CType(i, ToolStripMenuItem).DropDownItems), {})))
    End Function

    Private Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        ' Find with True also searches nested containers. A missing name fails at First, and a
        ' control of another type fails at CType.
        Return CType(f.Controls.Find(name, True).First(), T)
    End Function

    ''' <summary>File, Create New Competition; the competition screen filled in and saved.</summary>
    Private Shared Sub NewComp(name As String, place As String)
        ' The Pair and 3-sessions choices made here are the ones the restart test reads back as
        ' "Pair" and "3".
        MenuItem("tsmi_FileCreateNewComp").PerformClick()
        Dim f As Form = Frm(1, 1)
        Ctl(Of TextBox)(f, "tbox_CompName").Text = name
        Ctl(Of TextBox)(f, "tbox_CompPlace").Text = place
        Ctl(Of RadioButton)(f, "rbtn_Pair").Checked = True
        Ctl(Of RadioButton)(f, "rbtn_3sessions").Checked = True
        Ctl(Of Button)(f, "btn_Save").PerformClick()
    End Sub

    ''' <summary>
    ''' Runs action while a timer answers each modal window: text (if any) goes into its first text
    ''' box, then the buttons named are clicked in order. Returns the windows' texts.
    ''' </summary>
    Private Shared Function Answer(action As Action, text As String, ParamArray buttons As String()) As List(Of String)
        ' A Windows Forms timer only ticks while messages are pumped, so the answers come from
        ' inside the modal loop that action enters. Every 100 ms, each open modal window is
        ' recorded as "title: texts of all its nested controls", for example "BralaRa: OK". A
        ' window still open at the next tick is recorded again. Buttons missing from a window are
        ' skipped, so one button list can serve several windows.
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                   Dim all = AllControls(f)
                                   seen.Add(f.Text & ": " & String.Join(" ", all.Select(Function(c) c.Text)))
                                   ' First throws when text is given and the window has no text
                                   ' box.
                                   If text IsNot Nothing Then all.OfType(Of TextBox).First().Text = text
                                   For Each b In buttons
                                       Dim btn = all.OfType(Of Button).FirstOrDefault(Function(c) c.Text = b)
                                       If btn IsNot Nothing Then btn.PerformClick()
                                   Next
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    Private Shared Function AllControls(c As Control) As List(Of Control)
        Dim list As New List(Of Control)
        ' The order is depth-first with each parent before its children, and c itself is left out.
        For Each child As Control In c.Controls
            list.Add(child)
            list.AddRange(AllControls(child))
        Next
        Return list
    End Function

    <Fact>
    Public Sub NewCompetitionIsSavedAndComesBackFromTheLastUsedListAfterARestart()
        StartProgram()
        ' The first create-and-close enters nothing on the competition screen. The Single check on
        ' the folder below also shows that it left no file.
        MenuItem("tsmi_FileCreateNewComp").PerformClick()
        ' The start-up parameters give a new competition its type.
        Assert.Equal(M12.GP_CompType, Comp.Type)
        MenuItem("tsmi_FileCloseComp").PerformClick()

        NewComp("Spring Cup", "Aarhus")
        MenuItem("tsmi_FileCloseComp").PerformClick()

        ' The file name ends in name, place and today's date. Spring Cup in Aarhus on a day
        ' written as yyyyMMdd gives "..._Spring Cup_Aarhus_yyyyMMdd.dat".
        Assert.EndsWith("_Spring Cup_Aarhus_" & Format(Today, "yyyyMMdd") & ".dat", Directory.GetFiles(M12.spCompFolder).Single())
        ' Emptying the list in memory forces it to be read back from disk, as after a restart.
        ReDim LUCs(0)
        M3.ReadyLastUsedComps()
        F0.Create_LUC_MenuItems2("CreateAll")
        ' The item named "1" is one that Create_LUC_MenuItems2 built. OK answers any modal window
        ' that opening the competition shows.
        Answer(Sub() MenuItem("1").PerformClick(), Nothing, "OK")
        Assert.Equal({"Spring Cup", "Aarhus", "Pair", "3"}, {Comp.Name, Comp.Location, Comp.Type, CStr(Comp.NumSessions)})
        MenuItem("tsmi_FileCloseComp").PerformClick()
    End Sub

    <Fact>
    Public Sub NewCompetitionWithAnEmptyNameSavesWithoutAMessageAndWithoutItsMandatoryData()
        StartProgram()
        ' An empty list means that no modal window opened during the save. M2 staying disabled is
        ' the only sign that the mandatory data is missing.
        Assert.Empty(Answer(Sub() NewComp("", "Aarhus"), Nothing, "OK"))
        Assert.False(MenuItem("M2").Enabled)
    End Sub

    <Fact>
    Public Sub CompetitionMenuBringsTheCompetitionScreenBackAfterItsCloseButtonAndRaces()
        StartProgram()
        NewComp("Spring Cup", "Aarhus")
        Dim f As Form = Frm(1, 1)
        Ctl(Of Button)(f, "btn_Close").PerformClick()
        MenuItem("M2").PerformClick()
        MenuItem("tsmi_M1").PerformClick()
        ' Assert.Same requires the same form instance to come back, not a newly made one.
        Assert.Same(f, F0.ActiveMdiChild)
    End Sub

    <Fact>
    Public Sub DeleteRaceListsDeletesTheTickedListAfterTheListIsSorted()
        StartProgram()
        For Each n In {"RLTI002000010Alpha.dat", "RLIN001000008Beta.dat", "RLPD003000012Gamma.dat"}
            File.WriteAllText(M12.spRaceListFolder & n, "40")
        Next
        Dim m As New frm_FileMaint(2)
        m.Show()
        ' Sorted on competition type, row 1 is the Individual list.
        m.Controls.OfType(Of CheckBox).First(Function(c) c.Name = "1").Checked = True

        ' "yes" is typed into the first text box of the confirmation window before OK is clicked.
        ' Only the ticked row's file may go, so exactly two files must remain.
        Answer(Sub() m.Controls.OfType(Of Button).First(Function(b) b.Text = "Delete selected").PerformClick(), "yes", "OK")
        m.Close()

        Assert.False(File.Exists(M12.spRaceListFolder & "RLIN001000008Beta.dat"))
        Assert.Equal(2, Directory.GetFiles(M12.spRaceListFolder).Length)
    End Sub

    <Fact>
    Public Sub ExportedCompetitionImportsBackAndAnImportNeverOverwrites()
        StartProgram()
        ' With no competition open there is nothing to export: one message, no folder dialog.
        Assert.Equal("BralaRa: OK", Answer(Sub() MenuItem("ExportCompetitionToolStripMenuItem").PerformClick(), Nothing, "OK").Single())
        NewComp("Autumn Trophy", "Odense")
        ' The file name is read while the competition is open, so it is still known after the
        ' close and delete below.
        Dim compFile = M12.sp_CompFileName
        Dim outFolder = TempFolder() & "\"
        ' Calling ExportComp with a folder skips the folder dialog that the menu item would show.
        Answer(Sub() F0.ExportComp(outFolder), Nothing, "OK")
        MenuItem("tsmi_FileCloseComp").PerformClick()
        File.Delete(M12.spCompFolder & compFile)

        Answer(Sub() F0.ImportComp(outFolder & compFile), Nothing, "OK")
        Assert.True(File.Exists(M12.spCompFolder & compFile))
        ' Changing only the exported copy shows whether the second import replaced the existing
        ' file. It must not.
        File.AppendAllText(outFolder & compFile, "changed")
        Answer(Sub() F0.ImportComp(outFolder & compFile), Nothing, "OK")
        Assert.DoesNotContain("changed", File.ReadAllText(M12.spCompFolder & compFile))
    End Sub

    <Fact>
    Public Sub AnOlderExportOfACompetitionWhosePlaceWasRenamedIsNotImportedBesideIt()
        StartProgram()
        NewComp("Autumn Trophy", "Odense")
        Dim outFolder = TempFolder() & "\"
        Answer(Sub() F0.ExportComp(outFolder), Nothing, "OK")
        ' This is read after the export but before the place is changed, so it holds the Odense
        ' file name that the export used.
        Dim oldFile = M12.sp_CompFileName
        Ctl(Of TextBox)(Frm(1, 1), "tbox_CompPlace").Text = "Vejle"
        ' Answer clicks "Yes - Save" in any modal window that the save opens.
        Answer(Sub() Ctl(Of Button)(Frm(1, 1), "btn_Save").PerformClick(), Nothing, "Yes - Save")

        Dim shown = Answer(Sub() F0.ImportComp(outFolder & oldFile), Nothing, "OK")

        Assert.Equal("BralaRa: OK", shown.Single())          'The Competition could not be imported!
        ' Single shows that the renamed competition's file is the only one, so the failed import
        ' added nothing beside it.
        Assert.EndsWith("_Autumn Trophy_Vejle_" & Format(Today, "yyyyMMdd") & ".dat", Directory.GetFiles(M12.spCompFolder).Single())
        MenuItem("tsmi_FileCloseComp").PerformClick()
    End Sub

    <Fact>
    Public Sub BackupThenRestoreBringsBackADeletedCompetition()
        StartProgram()
        ' Before any backup the backup folder is missing: one message and no restore dialog.
        Assert.Equal("BralaRa: OK", Answer(Sub() MenuItem("mnu_File_Restore").PerformClick(), Nothing, "OK").Single())
        NewComp("Winter Cup", "Vejle")
        Dim compFile = M12.sp_CompFileName
        MenuItem("tsmi_FileCloseComp").PerformClick()
        ' The backup is made after the close, and the delete below then leaves the file only in
        ' the backup.
        Answer(Sub() MenuItem("mnu_File_Backup").PerformClick(), Nothing, "OK")
        File.Delete(M12.spCompFolder & compFile)

        ' Both buttons are clicked in the same tick, Select All first, so OK restores with every
        ' entry chosen.
        Answer(Sub() MenuItem("mnu_File_Restore").PerformClick(), Nothing, "Select All", "OK")

        Assert.True(File.Exists(M12.spCompFolder & compFile))
    End Sub

End Class
