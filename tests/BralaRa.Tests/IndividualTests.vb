Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports BralaRa

''' <summary>
''' Faults found running a whole Individual competition through the menus; each test goes through
''' the program's own code as the menu joins it.
''' </summary>
<FinalizedFirst>
Public Class IndividualTests

    ''' <summary>
    ''' Score Sheets of a played competition: showing another closed heat repaints the race
    ''' headings drawn on the score sheet panel (they kept the heat shown before it).
    ''' </summary>
    <Fact>
    Public Sub ShowingAnotherClosedHeatRepaintsItsRaceHeadings()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        ScoreSheetTests.PlaySessions(oss, 2)
        ScoreSheetTests.AnsweredOK(Sub() ScoreSheetTests.Handle(oss, "Handler_btn_Heat_Click", New Button With {.Name = "1.1"}))
        Dim panel = oss.Controls.Find("pnl_FormDataInfo", True)(0)
        Dim field = Function(name As String) CInt(GetType(frm_OSS).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oss))
        Dim headings As New Point(field("RaceNamesX"), field("RaceNamesY"))
        Dim painted As Boolean
        AddHandler panel.Paint, Sub(s, e) painted = painted OrElse e.Graphics.IsVisible(headings)
        ScoreSheetTests.AnsweredOK(Sub() ScoreSheetTests.Handle(oss, "Handler_btn_Heat_Click", New Button With {.Name = "2.1"}))
        Dim waited = Stopwatch.StartNew()
        While waited.ElapsedMilliseconds < 1000
            Application.DoEvents()
        End While
        Dim shown = field("pnl_PaintS")
        M11.F0.Close()

        Assert.Equal(2, shown)
        Assert.True(painted)
    End Sub

End Class
