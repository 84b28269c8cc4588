Imports System.Windows.Forms
Imports BralaRa
Imports BralaRa.M3b

''' <summary>
''' Checks the paper score sheet print from the score sheets window. While a print handler runs, a
''' Windows Forms timer polls for the topmost window that is neither the main window nor an MDI
''' child. It answers the print options dialog by ticking boxes and clicking Print or Cancel Print,
''' and it closes any other window. A printed PDF is read back as text with pdftotext and matched
''' against patterns. A cancelled print must leave no file.
''' </summary>
<FinalizedFirst>
Public Class ScoreSheetPrintTests

    ''' <summary>
    ''' Runs a print button while a user answers its print options dialog (frm_PrtSS): ticks the named
    ''' boxes that are enabled, then clicks Print or Cancel Print; other windows are closed. Returns
    ''' the titles of the windows seen.
    ''' </summary>
    Private Shared Function AnsweredPrtSS(action As Action, print As Boolean, ParamArray boxes As String()) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) Not TypeOf x Is frm_Start AndAlso Not x.IsMdiChild)
                               ' The "done" tag keeps later ticks, which still see the window
                               ' while its posted click waits, from answering it twice.
                               If f Is Nothing OrElse "done".Equals(f.Tag) Then Return
                               f.Tag = "done"
                               seen.Add(f.Text)
                               If TypeOf f Is frm_PrtSS Then
                                   For Each b In boxes
                                       Dim cb = CType(f.Controls.Find(b, True)(0), CheckBox)
                                       ' Boxes the dialog disables stay unticked, so the print is
                                       ' checked as the dialog allows it.
                                       If cb.Enabled Then cb.Checked = True
                                   Next
                                   Dim btn = CType(f.Controls.Find(If(print, "btn_OK", "btn_Cancel"), True)(0), Button)
                                   ' The click is posted so this Tick returns before the dialog's
                                   ' handler runs and perhaps opens a further window.
                                   f.BeginInvoke(New Action(AddressOf btn.PerformClick))
                               Else
                                   f.Close()
                               End If
                           End Sub
        t.Start()
        Try
            action()
        Finally
            ' Stopped in Finally so the timer cannot answer windows after the action, even one
            ' that threw.
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    Private Shared Function PdfText(pdf As String) As String
        ' With "-" as the output file, pdftotext writes to standard output; -layout keeps a row's
        ' cells on one line, which the \s+ patterns rely on.
        Dim p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Output is read to the end before waiting, so a full pipe cannot block the child process.
        Dim text = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return text
    End Function

    <Fact>
    Public Sub PaperScoreSheetsPrintTheOptionsChosenInThePrintDialog()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Comp.HeatArena(1, 1) = "Main Ring"          'as Heat Days, Times and Arenas saves it
        Comp.OSSTPIHatColName(1) = "Red"            'as Config Hat Colours saves it
        Dim seen = AnsweredPrtSS(Sub() ScoreSheetTests.Handle(oss, "btn_PrintPSSAll_Click", Nothing), True, "chbox_PrintArenaName", "chbox_UseHatColor", "chbox_CFasFirstColumn")
        Dim pdf = M12.spFullPrintFolderName.Replace("\", "/") & "Paper Score Sheets.pdf"
        M11.F0.Close()

        Assert.Contains("Score Sheets print options", seen)
        Dim text = PdfText(pdf)
        Assert.Contains("Session 1, Heat 1, Main Ring", text)
        Assert.Matches("Alpha\s+Red", text)
        Assert.Matches("Session 2, Heat 1\s+CF\s+Flag Race\s+Founders Race\s+Total\s+GT\s+Pos", text)
    End Sub

    <Fact>
    Public Sub CancelPrintWritesNoPaperScoreSheets()
        Dim oss = ScoreSheetTests.OpenScoreSheets()
        Dim seen = AnsweredPrtSS(Sub() ScoreSheetTests.Handle(oss, "btn_PrintPSSAll_Click", Nothing), False)
        Dim pdf = M12.spFullPrintFolderName.Replace("\", "/") & "Paper Score Sheets.pdf"
        M11.F0.Close()

        Assert.Contains("Score Sheets print options", seen)
        Assert.False(File.Exists(pdf))
    End Sub

End Class
