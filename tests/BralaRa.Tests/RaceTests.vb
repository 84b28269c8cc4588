Imports System.Reflection
Imports System.Windows.Forms
Imports BralaRa

Public Class RaceTests

    ''' <summary>A data folder with a Pair/Dom race list of two races and their equipment.</summary>
    Private Sub NewRaceList()
        M12.spAppData = TempFolder()
        M12.SetFolderParameters()
        File.WriteAllLines(M12.spRacesFolder & "Races_Pair_Dom.dat", {"46", "2", "Flag Race", "Mug Race"})
        File.WriteAllLines(M12.spEquipmentFolder & "Equ_Pair_Dom.dat", {"46", "2", "Flag", "Cone", "Bucket", "Mug", "Pole", "Table"})
    End Sub

    Private Function Ctl(Of T As Control)(f As Form, Optional text As String = Nothing) As T
        Return f.Controls.OfType(Of T)().First(Function(c) text Is Nothing OrElse c.Text = text)
    End Function

    <Fact>
    Public Sub ConfigureRacesMenuItemOpensTheRaceListOfItsCompetitionAndRaceType()
        NewRaceList()
        Dim F As New frm_Start
        Dim item = CType(GetType(frm_Start).GetProperty("tsmi_ConfRacePairDom", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(F), ToolStripMenuItem)

        Dim seen = Dialogs.Answered(Sub() item.PerformClick())

        Assert.Contains(seen, Function(s) s.StartsWith(M15.txtF42T101 & " - Pair - Dom") AndAlso s.Contains("Flag Race"))
    End Sub

    <Fact>
    Public Sub AddRenameAndDeleteARaceWriteTheRaceListAndKeepEachRacesEquipment()
        NewRaceList()
        Dim f As New frm_ConfRaces("Pair", "Dom")
        f.Show()
        Dim races = Ctl(Of ListBox)(f)
        Dim name = f.Controls.OfType(Of TextBox)().First()

        name.Text = "Sack Race" : Ctl(Of Button)(f, M15.txtF42T152).PerformClick()
        races.SelectedIndex = 0
        name.Text = "Flag Relay" : Ctl(Of Button)(f, M15.txtComT014).PerformClick()
        races.SelectedIndex = 1
        Ctl(Of Button)(f, M15.txtF42T311).PerformClick()
        Ctl(Of Button)(f, M15.txtComT001).PerformClick()
        f.Close()

        Assert.Equal({"46", "2", "Flag Relay", "Sack Race"}, File.ReadAllLines(M12.spRacesFolder & "Races_Pair_Dom.dat"))
        Assert.Equal({"46", "2", "Flag", "Cone", "Bucket", "", "", ""}, File.ReadAllLines(M12.spEquipmentFolder & "Equ_Pair_Dom.dat"))
    End Sub

    <Fact>
    Public Sub AddingARaceWithNoNameAsksForOneAndAddsNothing()
        NewRaceList()
        Dim f As New frm_ConfRaces("Pair", "Dom")
        f.Show()
        f.Controls.OfType(Of TextBox)().First().Text = ""

        Dim races = Ctl(Of ListBox)(f)
        Dim seen = Dialogs.Answered(Sub() Ctl(Of Button)(f, M15.txtF42T152).PerformClick())

        Assert.Contains(seen, Function(s) Not s.StartsWith(M15.txtF42T101))     'the message box (Mono draws its text)
        Assert.Equal(2, races.Items.Count)
    End Sub

    <Fact>
    Public Sub HeatDaysTimesAndArenasSetForTwoHeatsAreStoredInTheCompetitionAndItsFile()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Const flags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim typing As New Timer With {.Interval = 10}
        AddHandler typing.Tick, Sub()
                                    Dim f = Application.OpenForms.OfType(Of frm_TimeArena)().FirstOrDefault()
                                    If f Is Nothing Then Return
                                    typing.Stop()
                                    Dim fld = Function(n As String) GetType(frm_TimeArena).GetField(n, flags).GetValue(f)
                                    CType(fld("chbox_UseArena"), CheckBox).Checked = True
                                    Dim days = CType(fld("tbox_StartWeekDay"), TextBox(,)), times = CType(fld("dtp_StartDateTime"), DateTimePicker(,)), arenas = CType(fld("tbox_Arena"), TextBox(,))
                                    days(1, 1).Text = "Saturday" : times(1, 1).Value = New DateTime(2025, 4, 5, 9, 30, 0) : arenas(1, 1).Text = "North"
                                    days(2, 1).Text = "Sunday" : times(2, 1).Value = New DateTime(2025, 4, 6, 14, 15, 0) : arenas(2, 1).Text = "South"
                                    CType(fld("btn_SaveAndClose"), Button).PerformClick()
                                End Sub
        typing.Start()
        ScoreSheetTests.AnsweredOK(Sub() CType(GetType(frm_OSS).GetProperty("btn_ConfAddHeatInfo", flags).GetValue(oss), Button).PerformClick())
        typing.Dispose()
        Dim saved = M12.spCompFolder & M12.sp_CompFileName

        For Each reread In {False, True}
            If reread Then M11.F0.Close() : M3b.Comp.ReadComp460x(saved)
            Assert.Equal({"Saturday", "North", "Sunday", "South"}, {M3b.Comp.HeatStartWeekday(1, 1), M3b.Comp.HeatArena(1, 1), M3b.Comp.HeatStartWeekday(2, 1), M3b.Comp.HeatArena(2, 1)})
            Assert.Equal(New TimeSpan(9, 30, 0), M3b.Comp.HeatStartTime(1, 1).TimeOfDay)
            Assert.Equal(New TimeSpan(14, 15, 0), M3b.Comp.HeatStartTime(2, 1).TimeOfDay)
        Next
    End Sub

End Class
