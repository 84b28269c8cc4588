Imports System.Windows.Forms
Imports BralaRa
Imports BralaRa.M3b

Public Class ScoreSheetTests

    ''' <summary>
    ''' A team competition of 2 sessions and 1 final, 4 teams in 1 heat, 2 races a session, saved
    ''' the way the Competition, Races, Teams and Draw screens save it; the program started on an
    ''' empty data folder.
    ''' </summary>
    Public Shared Sub MakeCompWithDraw()
        M12.spAppData = TempFolder()
        M12.spInstalledFolder = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "\"
        Dialogs.Answered(Sub() M1.StartUp())
        Comp.ClearComp460x()
        M12.sp_CompID = "Comp20250401120000000"
        M12.sp_CompFileName = M12.sp_CompID & "_Spring Cup_Arena_2025"
        Comp.StartDate = Date.Today : Comp.EndDate = Date.Today
        Comp.ID = M12.sp_CompID : Comp.Name = "Spring Cup" : Comp.Location = "Arena" : Comp.Duration = "2025"
        Comp.Type = "Team" : Comp.NumSessions = 2 : Comp.NumSemiFinals = 0 : Comp.NumFinals = 1
        Comp.RaceType = "Int" : Comp.MaxNumRaces = 2 : Comp.NumTBRaces = 1 : Comp.TB_Race(1) = "Flag Race"
        For s = 1 To 3
            Comp.NumRaces(s) = 2
            Comp.RaceName(s, 1) = "Flag Race" : Comp.RaceName(s, 2) = "Founders Race"
        Next
        Dim names = {"Alpha", "Bravo", "Charlie", "Delta"}
        For u = 1 To 4
            Comp.AddNewUniqueUnitID("u" & u)
            Comp.UnitName("u" & u) = names(u - 1)
        Next
        Comp.DrawMode = "NormalDraw" : Comp.MaxNumLines = 4
        For s = 1 To 2
            Comp.NumHeats(s) = 1 : Comp.NumLines(s, 1) = 4
            For l = 1 To 4
                Comp.Draw(s, 1, l) = "u" & If(s = 1, l, 5 - l)
            Next
        Next
        For f = 1 To 4
            Comp.FormIsSaved(f) = True : Comp.FormHasMandentoryData(1, f) = True
        Next
        M3.WriteCompFile(M12.sp_CompFileName)
    End Sub

    ''' <summary>The main window as Sub Main makes it.</summary>
    Public Shared Sub MakeMainWindow()
        M11.F0 = New frm_Start
        M11.MyMdiClient = M11.F0.Controls.OfType(Of MdiClient)().First()
        M11.F0.Show()
    End Sub

    ''' <summary>
    ''' Like Dialogs.Answered, but a window with an enabled OK (or Yes - Save) button gets it clicked,
    ''' as a user accepting each step does; other windows but the main window are closed.
    ''' </summary>
    Public Shared Function AnsweredOK(action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f Is M11.F0 OrElse f.IsMdiChild Then Continue For
                                   Dim ok = AllControls(f).OfType(Of Button).FirstOrDefault(Function(b) b.Enabled AndAlso b.Visible AndAlso (b.Text = "OK" OrElse b.Text.StartsWith("Yes")))
                                   seen.Add(f.Text & ": " & String.Join(" ", AllControls(f).Select(Function(c) c.Text)))
                                   If ok IsNot Nothing Then ok.PerformClick() Else f.Close()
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

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    <Fact>
    Public Sub OpeningTheScoreSheetsTakesTheDrawAndTheRacesIntoTheScoreSheets()
        MakeCompWithDraw()
        MakeMainWindow()
        M11.F0.UpdateMainMenuItems9()
        AnsweredOK(Sub() M11.F0.MainMenuStrip.Items.Find("M5", True)(0).PerformClick())
        Dim saved = File.ReadAllLines(M12.spCompFolder & M12.sp_CompFileName)
        M11.F0.Close()

        Assert.Contains("OssDraw, Key=2.1.1, Value=u4", saved)
        Assert.Contains("OsxRaces, Key=1.1.2, Value=Founders Race", saved)
        Assert.Contains("OssNumLines, Key=1.1, Value=4", saved)
    End Sub

End Class
