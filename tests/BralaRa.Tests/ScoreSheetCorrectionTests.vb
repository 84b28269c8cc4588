Imports System.Reflection
Imports System.Windows.Forms
Imports BralaRa
Imports BralaRa.M3b

<FinalizedFirst>
Public Class ScoreSheetCorrectionTests

    Private Shared Function Field(o As Object, name As String) As Object
        Const flags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
        Dim fi = o.GetType().GetField(name, flags)
        Return If(fi IsNot Nothing, fi.GetValue(o), o.GetType().GetProperty(name, flags).GetValue(o))
    End Function

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>
    ''' Score Sheets > Score Sheet Corrections as a user makes them: the choice on the first window,
    ''' then the steps on the editor it opens (which end with its Save and Close). A confirmation
    ''' gets the button starting with confirm, a message box Yes, other windows OK (empty text boxes
    ''' get typed first: an input box's answer). Returns the texts of the windows seen.
    ''' </summary>
    Private Shared Function Corrected(oss As frm_OSS, choice As String, steps As Action(Of Form), Optional confirm As String = "Yes", Optional typed As String = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) Not TypeOf x Is frm_Start AndAlso Not x.IsMdiChild)
                               If f Is Nothing OrElse "done".Equals(f.Tag) Then Return
                               f.Tag = "done"
                               seen.Add(f.Text & ": " & String.Join(" ", AllControls(f).Select(Function(c) c.Text)))
                               If TypeOf f Is frm_ChOss0 Then
                                   f.BeginInvoke(New Action(AddressOf CType(Field(f, choice), Button).PerformClick))
                               ElseIf TypeOf f Is frm_ChOss1 OrElse TypeOf f Is frm_ChOss2 Then
                                   f.BeginInvoke(New Action(Sub() steps(f)))
                               Else
                                   Dim word = If(TypeOf f Is frm_ChOssConf2, confirm, "Yes")
                                   For Each tb In AllControls(f).OfType(Of TextBox).Where(Function(x) typed IsNot Nothing AndAlso x.Text = "")
                                       tb.Text = typed
                                   Next
                                   Dim b = AllControls(f).OfType(Of Button).FirstOrDefault(Function(x) x.Text.StartsWith(word) OrElse x.Text = "OK")
                                   If b IsNot Nothing Then f.BeginInvoke(New Action(AddressOf b.PerformClick)) Else f.Close()
                               End If
                           End Sub
        t.Start()
        Try
            ScoreSheetTests.Handle(oss, "btn_ScoreSheetCorrections_Click", Nothing)
        Finally
            t.Stop()
        End Try
        Return seen
    End Function

    ''' <summary>On the Teams editor: shows heat h of session s and moves its line l to heat toHeat.</summary>
    Private Shared Sub MoveToHeat(f As Form, s As Integer, h As Integer, l As Integer, toHeat As Integer)
        ScoreSheetTests.Handle(f, "Handler_btn_Heat_Click", CType(Field(f, "btn_Heat"), Button(,))(s, h))
        ScoreSheetTests.Handle(f, "Handler_btn_MoveTPI_Click", CType(Field(f, "btn_MoveTPItoHeat"), Button())(l))
        Dim heats = CType(Field(f, "cbox_NewHeatNum"), ComboBox())(l)
        heats.SelectedIndex = heats.Items.IndexOf(toHeat)
    End Sub

    Private Shared Sub SaveAndClose(f As Form)
        CType(Field(f, "btn_Save"), Button).PerformClick()
        CType(Field(f, "btn_Close"), Button).PerformClick()
    End Sub

    ''' <summary>The names on the score sheet of heat h of session s, line by line.</summary>
    Private Shared Function Shown(oss As frm_OSS, s As Integer, h As Integer) As String()
        ScoreSheetTests.Handle(oss, "Handler_btn_Heat_Click", New Button With {.Name = s & "." & h})
        Return CType(Field(oss, "tbox_TeamID1"), TextBox()).Skip(1).Take(Comp.OssNumLines(s, h)).Select(Function(x) x.Text).ToArray()
    End Function

    Private Shared Function ReopenedScoreSheets() As frm_OSS
        M11.F0.Close()
        ScoreSheetTests.MakeMainWindow()
        ScoreSheetTests.AnsweredOK(Sub() M11.F0.MainMenuStrip.Items.Find("M5", True)(0).PerformClick())
        Return CType(M11.Frm(1, 5), frm_OSS)
    End Function

    ''' <summary>
    ''' Corrections > Teams: Alpha (session 1, heat 1) and Echo (heat 2) change heats; saved,
    ''' closed and opened again, the score sheets show the new heats.
    ''' </summary>
    <Fact>
    Public Sub TeamsSwappedBetweenHeatsComeBackInTheScoreSheets()
        Dim oss = ScoreSheetTests.OpenScoreSheets(True)
        Dim seen = Corrected(oss, "btn_ChangeTPI", Sub(f)
                                                     MoveToHeat(f, 1, 1, 1, 2)
                                                     MoveToHeat(f, 1, 2, 1, 1)
                                                     SaveAndClose(f)
                                                 End Sub)
        Dim saved = File.ReadAllLines(M12.spCompFolder & M12.sp_CompFileName)
        Dim heat1 = Shown(oss, 1, 1)
        oss = ReopenedScoreSheets()
        Dim heat2 = Shown(oss, 1, 2)
        M11.F0.Close()

        Assert.Contains(seen, Function(x) x.Contains("move the Team named 'Alpha' to another Heat"))
        Assert.Equal({"Bravo", "Charlie", "Delta", "Echo"}, heat1)
        Assert.Equal({"Foxtrot", "Golf", "Hotel", "Alpha"}, heat2)
        Assert.Contains("OssDraw, Key=1.2.4, Value=u1", saved)
    End Sub

    ''' <summary>
    ''' Corrections > Races: the first race of session 2, heat 1 (not run yet) becomes Founders
    ''' Race; saved, closed and opened again, only that heat has it.
    ''' </summary>
    <Fact>
    Public Sub ARaceChangedInAHeatComesBackInTheScoreSheets()
        Dim oss = ScoreSheetTests.OpenScoreSheets(True)
        Corrected(oss, "btn_ChangeRaces", Sub(f)
                                              ScoreSheetTests.Handle(f, "Handler_btn_Heat_Click", CType(Field(f, "btn_Heat"), Button(,))(2, 1))
                                              ScoreSheetTests.Handle(f, "Handler_btn_ChangeRaceH_Click", CType(Field(f, "btn_ChangeRaceH"), Button())(1))
                                              Dim names = CType(Field(f, "cbox_NewRaceNameH"), ComboBox())(1)
                                              names.SelectedIndex = names.Items.IndexOf("Founders Race")
                                              SaveAndClose(f)
                                          End Sub)
        Dim saved = File.ReadAllLines(M12.spCompFolder & M12.sp_CompFileName)
        oss = ReopenedScoreSheets()
        Dim races = {Comp.OsxRaces(2, 1, 1), Comp.OsxRaces(2, 2, 1)}
        M11.F0.Close()

        Assert.Contains("OsxRaces, Key=2.1.1, Value=Founders Race", saved)
        Assert.Equal({"Founders Race", "Flag Race"}, races)
    End Sub

    ''' <summary>
    ''' Corrections > Teams > Add a new Team (Golf), saved; then Teams > Add 1 extra Team (Hotel):
    ''' Hotel gets a new id and Golf keeps hers.
    ''' </summary>
    <Fact>
    Public Sub ATeamAddedInCorrectionsKeepsItsIdWhenTheTeamsScreenAddsAnother()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Corrected(oss, "btn_ChangeTPI", Sub(f)
                                            CType(Field(f, "btn_AddNewTPI"), Button).PerformClick()
                                            SaveAndClose(f)
                                        End Sub, typed:="Golf")
        ScoreSheetTests.AnsweredOK(Sub() M11.F0.MainMenuStrip.Items.Find("M3", True)(0).PerformClick())
        ScoreSheetTests.AnsweredOK(Sub() ScoreSheetTests.Handle(M11.Frm(1, 3), "btn_AddNewUnit_Click", Nothing), "Hotel")
        Dim names = Comp.AllUnitIDs.Select(Function(u) Comp.UnitName(u)).ToArray()
        M11.F0.Close()

        Assert.Equal({"Alpha", "Bravo", "Charlie", "Delta", "Golf", "Hotel"}, names)
    End Sub

    ''' <summary>
    ''' Harmless mistakes: deleting a team in a session already played is refused; a race change
    ''' answered No - Cancel is not made. Nothing changes.
    ''' </summary>
    <Fact>
    Public Sub ARefusedOrCancelledCorrectionChangesNothing()
        Dim oss = ScoreSheetTests.OpenScoreSheets(True)
        ScoreSheetTests.PlaySessions(oss, 1)
        Dim seen = Corrected(oss, "btn_ChangeTPI", Sub(f)
                                                     ScoreSheetTests.Handle(f, "Handler_btn_DelTPI_Click", CType(Field(f, "btn_DelTPI"), Button())(1))
                                                     SaveAndClose(f)
                                                 End Sub)
        Corrected(oss, "btn_ChangeRaces", Sub(f)
                                              ScoreSheetTests.Handle(f, "Handler_btn_Heat_Click", CType(Field(f, "btn_Heat"), Button(,))(2, 1))
                                              ScoreSheetTests.Handle(f, "Handler_btn_ChangeRaceH_Click", CType(Field(f, "btn_ChangeRaceH"), Button())(1))
                                              CType(Field(f, "cbox_NewRaceNameH"), ComboBox())(1).SelectedIndex = 2
                                              SaveAndClose(f)
                                          End Sub, "No")
        Dim heat1 = Shown(oss, 1, 1)
        Dim race = Comp.OsxRaces(2, 1, 1)
        M11.F0.Close()

        Assert.Contains(seen, Function(x) x.Contains("has been disabled"))
        Assert.Equal({"Alpha", "Bravo", "Charlie", "Delta"}, heat1)
        Assert.Equal("Flag Race", race)
    End Sub

End Class
