' Builds PDFsharp printouts for the heats held in Comp: heat information sheets with each line's
' unit, riding colours, riders and ponies, and score sheet grids with a column per race plus
' optional sum columns. PrintAddInfoCommen and CommenPrintPaperScoreSheet follow the same path.
' They add one landscape page per heat to a PdfDocument and keep each page's XGraphics in a
' 1-based array. Headers and footers are written only after the last heat, because the footer
' needs the final page count. The document is then saved as the header name plus ".pdf" in
' spFullPrintFolderName, and WorkerNames supplies the joined assistant referee and arena party
' names that both enable print options and get printed.
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rounds to one decimal and returns only the whole part as text, so 12.46 rounds to 12.5 and
    ''' gives "12". FractionPart rounds the same way, so both halves come from the same rounded
    ''' value.
    ''' </summary>
    Private Function IntegerPart(ByVal points As Double) As String
        Dim temp As Double = Math.Round(points, 1)
        Return Math.Truncate(temp)
    End Function
    ''' <summary>
    ''' Returns the decimal part with its separator but without the leading zero. 12.46 rounds to
    ''' 12.5 and leaves 0.5, whose text "0.5" becomes ".5". A whole number leaves 0, whose text "0"
    ''' becomes an empty string.
    ''' </summary>
    Private Function FractionPart(ByVal points As Double) As String
        Dim temp As Double = Math.Round(points, 1)
        Dim intTemp As Integer = Math.Truncate(temp)
        ' Mid from position 2 drops the first character of the Double's text; that text is formed
        ' with the current culture, so the separator follows it.
        Return Mid(temp - intTemp, 2)
    End Function

    ''' <summary>
    ''' Each label passes a fixed number: 1 to 4 for the first sessions, and Comp's first
    ''' semi-final, first final and last final for the other three.
    ''' </summary>
    Private Sub lbl_PrintSession1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_PrintSession1.Click
        PreviewSessionResults(1)
    End Sub
    Private Sub lbl_PrintSession2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_PrintSession2.Click
        PreviewSessionResults(2)
    End Sub
    Private Sub lbl_PrintSession3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_PrintSession3.Click
        PreviewSessionResults(3)
    End Sub
    Private Sub lbl_PrintSession4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_PrintSession4.Click
        PreviewSessionResults(4)
    End Sub
    Private Sub lbl_PrintSemiFinal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_PrintSemiFinal.Click
        PreviewSessionResults(Comp.FirstSemiFinal)
    End Sub
    Private Sub lbl_PrintFinals1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_PrintFinals1.Click
        PreviewSessionResults(Comp.FirstFinal)
    End Sub
    Private Sub lbl_PrintFinalsAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_PrintFinalsAll.Click
        PreviewSessionResults(Comp.LastFinal)
    End Sub
    Private Sub PreviewSessionResults(ByVal sessionNumber As Integer)
        If Not tpAutoTest Then Exit Sub
    End Sub

    ''' <summary>
    ''' The three buttons choose which range of Comp's sessions PrintAddInfoCommen prints; the text
    ''' must match one of its Select Case labels exactly.
    ''' </summary>
    Private Sub btn_PrintAddInfoSessions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintAddInfoSessions.Click
        PrintAddInfoCommen("Sessions")
    End Sub

    Private Sub btn_PrintAddInfoSemiFinals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintAddInfoSemiFinals.Click
        PrintAddInfoCommen("SemiFinals")
    End Sub

    Private Sub btn_PrintAddInfoFinals_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintAddInfoFinals.Click
        PrintAddInfoCommen("Finals")
    End Sub

    ''' <summary>
    ''' Writes one landscape page per heat. Each line shows its unit name and riding colours, then
    ''' one of three layouts: one pony (Ind), two rider and pony pairs (Pair), or five riders, five
    ''' ponies and a trainer (Team).
    ''' </summary>
    Private Sub PrintAddInfoCommen(ByVal SessionType As String)
        Dim pgx_Width, pgy_Height As Integer
        Dim mysheet As New PdfDocument
        Dim myrow, mycol, myNumLines, myNumHeats, MyNumPages, TopMargin, LeftMargin, Line_Height, pg_HeaderFontSize As Integer
        Dim pg_LineFontSize, pg_SubLineFontSize, pg_RiderFontSize, pg_PonyFontSize, pg_TopOffset As Integer
        Dim pg_HeaderOffset, pg_Line2Offset, pg_Line3Offset, pg_Line4Offset, pg_Line5Offset As Integer
        ' page_index counts pages across all sessions and heats; Page grows with it, so Page(0) is
        ' never used and pages run from 1.
        Dim page_index As Integer = 0
        Dim Page() As XGraphics
        Dim mypage As PdfPage
        Dim HeaderName As String
        ' XStart is the indent of the Team rider columns; oneEighthWidth is set to the same 20
        ' points and indents the Pair columns.
        Dim XStart As Integer = 20
        Dim oneEighthWidth As Integer = XStart
        Dim LeftSide As Integer
        Dim myHeatDesc As String
        Dim HeatStart, SessionOffset As Integer
        Dim heatFirst, HeatLast As Integer
        ' HeaderName is both the page header text and the file name, so printing the same type
        ' again writes to the same path.
        Select Case SessionType
            Case "Sessions"
                heatFirst = Comp.FirstSession
                HeatLast = Comp.LastSession
                HeaderName = "Heat Info Sessions"

            Case "SemiFinals"
                heatFirst = Comp.FirstSemiFinal
                HeatLast = Comp.LastSemiFinal
                HeaderName = "Heat Info SemiFinals"
            Case "Finals"
                heatFirst = Comp.FirstFinal
                HeatLast = Comp.LastFinal
                HeaderName = "Heat Info Finals"
            Case Else
                MsgBox("Wrong input to PrintAddInfoCommen" & SessionType)
        End Select

        Dim myPen As New XPen(XColors.Gray, 1.5)
        ' p walks the sessions in the chosen range and j the heats within each; Comp's Oss members
        ' take both as indexes.
        For p = heatFirst To HeatLast
            Select Case SessionType
                Case "Sessions"
                    HeatStart = 1
                    myNumHeats = Comp.OssNumHeats(p)
                    SessionOffset = 1
                Case "SemiFinals"
                    HeatStart = 1
                    myNumHeats = Comp.OssNumHeats(p)
                    SessionOffset = 1
                ' Finals step backward: with 3 final heats, j runs 3, 2, 1, so pages go from the
                ' last heat to the first.
                Case "Finals"
                    HeatStart = Comp.OssNumHeats(p)
                    myNumHeats = 1
                    SessionOffset = -1
                Case Else
                    MsgBox("Wrong input to PrintAddInfoCommen" & SessionType)
            End Select
            For j = HeatStart To myNumHeats Step SessionOffset
                page_index = page_index + 1
                mypage = mysheet.AddPage
                ' ReDim Preserve keeps the XGraphics already made for earlier pages; they stay
                ' open until headers and footers are drawn after the loop.
                ReDim Preserve Page(page_index)
                Page(page_index) = XGraphics.FromPdfPage(mypage)
                ' pgx_Width, pgy_Height and TopMargin are only set through this call, which is
                ' made for every new page before anything is drawn on it.
                DefinePaper2(mypage, "Landscape", pgx_Width, pgy_Height, TopMargin, LeftMargin)
                ' These are the widths left for rider columns after both margins and the XStart
                ' indent; storing as Integer rounds. With an 842-point width and a 30-point
                ' margin, 842 - 60 - 20 = 762, so a fifth is 152 and a half is 381.
                Dim oneFifthWidthReduced As Integer = (pgx_Width - 2 * spPaperMargin - XStart) / 5
                Dim oneHalfWidthReduced As Integer = (pgx_Width - 2 * spPaperMargin - XStart) / 2


                LeftSide = spPaperMargin
                ' The heat's line count picks font sizes and gaps so up to 10 lines fit. An Ind or
                ' Pair row advances by Line4 + SubLine font + Line2 + Rider font + Line3, which is
                ' 3+14+5+14+6 = 42 points for 6 or fewer lines.
                myNumLines = Comp.OssNumLines(p, j)
                If myNumLines <= 6 Then
                    pg_TopOffset = TopMargin + 10
                    pg_HeaderFontSize = 22
                    pg_LineFontSize = 18
                    pg_SubLineFontSize = 14
                    pg_RiderFontSize = 14
                    pg_PonyFontSize = 12
                    ' Line_Height is zero in all three branches, so unit names are drawn with
                    ' their top on the rule line.
                    Line_Height = pg_LineFontSize * 0.0
                    pg_HeaderOffset = 10
                    pg_Line4Offset = 3
                    pg_Line2Offset = 5
                    pg_Line5Offset = 3
                    pg_Line3Offset = 6

                ElseIf myNumLines <= 8 Then
                    ' For 7 or 8 lines an Ind or Pair row takes 0+12+6+12+3 = 33 points.
                    pg_TopOffset = TopMargin
                    pg_HeaderFontSize = 20
                    pg_LineFontSize = 16
                    pg_SubLineFontSize = 12
                    pg_RiderFontSize = 12
                    pg_PonyFontSize = 10
                    Line_Height = pg_LineFontSize * 0.0
                    pg_HeaderOffset = 10
                    pg_Line4Offset = 0
                    pg_Line2Offset = 6
                    pg_Line5Offset = 0
                    pg_Line3Offset = 3


                ElseIf myNumLines <= 10 Then           'Apr 21,2013
                    ' For 9 or 10 lines an Ind or Pair row takes 0+9+6+9+3 = 27 points; a Team row
                    ' adds the pony line, 9+2 more, so 38.
                    pg_TopOffset = TopMargin
                    pg_HeaderFontSize = 16
                    pg_LineFontSize = 12
                    pg_SubLineFontSize = 9
                    pg_RiderFontSize = 9
                    pg_PonyFontSize = 8
                    Line_Height = pg_LineFontSize * 0.0
                    pg_HeaderOffset = 10
                    pg_Line4Offset = 0
                    pg_Line2Offset = 6
                    pg_Line5Offset = 2
                    pg_Line3Offset = 3
                Else
                    ' More than 10 lines leaves the method at once, so nothing is saved, not even
                    ' pages already drawn for earlier heats.
                    MsgBox("Invalid number of lines!")
                    Exit Sub
                End If
                ' Fonts are made per page because their sizes depend on that heat's line count.
                Dim PaperHeaderFont As New XFont(spPaperFontName, pg_HeaderFontSize, XFontStyleEx.BoldItalic)
                Dim EventNameFont As New XFont(spPaperFontName, pg_LineFontSize, XFontStyleEx.BoldItalic)
                Dim SubPonyNameFont As New XFont(spPaperFontName, pg_SubLineFontSize, XFontStyleEx.BoldItalic)
                Dim RiderNameFont As New XFont(spPaperFontName, pg_RiderFontSize, XFontStyleEx.BoldItalic)
                Dim PonyNameFont As New XFont(spPaperFontName, pg_PonyFontSize, XFontStyleEx.BoldItalic)
                Dim LineStart As Integer = LeftSide
                Dim PgLine As Integer = pg_TopOffset
                ' Sessions get the session description before the heat description; semi-finals
                ' and finals print only the heat description.
                If Comp.isSession(p) Then myHeatDesc = Comp.SessionDesc(p, False, False) & ", " & Comp.HeatDesc(p, j, Comp.OssNumHeats(p), True, False, True, False) Else If Comp.isSemiFinal(p) Then myHeatDesc = Comp.HeatDesc(p, j, Comp.OssNumHeats(p), True, False, True, False) Else If Comp.isFinal(p) Then myHeatDesc = Comp.HeatDesc(p, j, Comp.OssNumHeats(p), True, False, True, False)
                Page(page_index).DrawString(ValPrtTxt(myHeatDesc), PaperHeaderFont, XBrushes.Black, spPaperMargin, PgLine, XStringFormats.TopLeft)
                ' The first rule sits below the heading by the header font size plus
                ' pg_HeaderOffset.
                PgLine = PgLine + pg_HeaderFontSize + pg_HeaderOffset

                ' Comp.Type picks the row layout; any other value leaves only the heading on the
                ' page.
                Select Case Comp.Type
                    Case "Ind"
                        For myrow = 1 To Comp.OssNumLines(p, j)
                            Page(page_index).DrawLine(myPen, LineStart, PgLine, pgx_Width - spPaperMargin, PgLine)
                            Page(page_index).DrawString(ValPrtTxt(Comp.OssUnitName(p, j, myrow)), EventNameFont, XBrushes.Black, LineStart, PgLine - Line_Height, XStringFormats.TopLeft)
                            PgLine = PgLine + pg_Line4Offset
                            ' Riding colours go in blue 400 points to the right, 10 below the row
                            ' top after the Line4 step.
                            Page(page_index).DrawString("Riding Colours: " & Comp.OssRidingColor(p, j, myrow), SubPonyNameFont, XBrushes.Blue, LineStart + 400, PgLine + 10, XStringFormats.TopLeft)
                            PgLine = PgLine + pg_SubLineFontSize + pg_Line2Offset
                            ' Ind rows show only the first pony, indented 50 points; the row then
                            ' advances by the rider font size and Line3 offset.
                            Page(page_index).DrawString(ValPrtTxt(Comp.OssPonyName(p, j, myrow, 1)), PonyNameFont, XBrushes.Black, LineStart + 50, PgLine, XStringFormats.TopLeft)
                            PgLine = PgLine + pg_RiderFontSize + pg_Line3Offset
                        Next
                        Page(page_index).DrawLine(myPen, LineStart, PgLine, pgx_Width - spPaperMargin, PgLine)

                    Case "Pair"
                        For myrow = 1 To Comp.OssNumLines(p, j)
                            Page(page_index).DrawLine(myPen, LineStart, PgLine, pgx_Width - spPaperMargin, PgLine)
                            Page(page_index).DrawString(ValPrtTxt(Comp.OssUnitName(p, j, myrow)), EventNameFont, XBrushes.Black, LineStart, PgLine - Line_Height, XStringFormats.TopLeft)
                            PgLine = PgLine + pg_Line4Offset
                            Page(page_index).DrawString("Riding Colours: " & Comp.OssRidingColor(p, j, myrow), SubPonyNameFont, XBrushes.Blue, LineStart + 400, PgLine + 3, XStringFormats.TopLeft)
                            PgLine = PgLine + pg_SubLineFontSize + pg_Line2Offset
                            For mycol = 1 To 2
                                ' Pair columns start 20 points in and sit half the reduced width
                                ' apart, with each pony 150 points right of its rider. With 381
                                ' for a half, rider 2 starts 401 points right of LineStart.
                                Page(page_index).DrawString(ValPrtTxt(Comp.OssRiderName(p, j, myrow, mycol)), RiderNameFont, XBrushes.Black, LineStart + oneEighthWidth + (mycol - 1) * oneHalfWidthReduced, PgLine, XStringFormats.TopLeft)
                                Page(page_index).DrawString(ValPrtTxt(Comp.OssPonyName(p, j, myrow, mycol)), PonyNameFont, XBrushes.Black, LineStart + oneEighthWidth + 150 + (mycol - 1) * oneHalfWidthReduced, PgLine, XStringFormats.TopLeft)
                            Next
                            PgLine = PgLine + pg_RiderFontSize + pg_Line3Offset
                        Next
                        Page(page_index).DrawLine(myPen, LineStart, PgLine, pgx_Width - spPaperMargin, PgLine)

                    Case "Team"
                        For myrow = 1 To Comp.OssNumLines(p, j)
                            Page(page_index).DrawLine(myPen, LineStart, PgLine, pgx_Width - spPaperMargin, PgLine)
                            Page(page_index).DrawString(ValPrtTxt(Comp.OssUnitName(p, j, myrow)), EventNameFont, XBrushes.Black, LineStart, PgLine - Line_Height, XStringFormats.TopLeft)
                            PgLine = PgLine + pg_Line4Offset
                            ' Team rows put riding colours at 200 and the trainer at 500 points
                            ' right, both on the same line.
                            Page(page_index).DrawString("Riding Colours: " & Comp.OssRidingColor(p, j, myrow), SubPonyNameFont, XBrushes.Blue, LineStart + 200, PgLine + 3, XStringFormats.TopLeft)
                            Page(page_index).DrawString("Trainer: " & Comp.OssTrainerName(p, j, myrow), RiderNameFont, XBrushes.Blue, LineStart + 500, PgLine + 3, XStringFormats.TopLeft)
                            PgLine = PgLine + pg_SubLineFontSize + pg_Line2Offset
                            ' Five rider columns, each a fifth of the reduced width apart, with
                            ' ponies in the same columns on the next line after pg_Line5Offset.
                            ' For 6 or fewer lines a Team row takes 3+14+5+14+3+14+6 = 59 points.
                            For mycol = 1 To 5
                                Page(page_index).DrawString(ValPrtTxt(Comp.OssRiderName(p, j, myrow, mycol)), RiderNameFont, XBrushes.Black, LineStart + XStart + (mycol - 1) * oneFifthWidthReduced, PgLine, XStringFormats.TopLeft)
                            Next
                            PgLine = PgLine + pg_RiderFontSize + pg_Line5Offset
                            For mycol = 1 To 5
                                Page(page_index).DrawString(ValPrtTxt(Comp.OssPonyName(p, j, myrow, mycol)), PonyNameFont, XBrushes.Black, LineStart + XStart + (mycol - 1) * oneFifthWidthReduced, PgLine, XStringFormats.TopLeft)
                            Next
                            PgLine = PgLine + pg_RiderFontSize + pg_Line3Offset
                        Next
                        Page(page_index).DrawLine(myPen, LineStart, PgLine, pgx_Width - spPaperMargin, PgLine)
                End Select

                ' On the heat numbered Comp.B_FinalNum of a final, when lower finals are held, the
                ' page is stamped DO NOT USE in 72-point type.
                If Comp.isFinal(p) And Comp.LowerFinals And j = Comp.B_FinalNum Then
                    Dim fonTotalsize As Int32 = 72
                    Dim myFont = New XFont(spPaperFontName, fonTotalsize, XFontStyleEx.Bold)
                    Dim rotatevalue As Int32 = -10
                    Dim myCenterPoint As XPoint = New XPoint(200, 400)
                    ' A fresh XGraphics is made so the -10 degree rotation about (200, 400)
                    ' applies only to the stamp. After the stamp it is disposed and another fresh
                    ' one is stored, so the header and footer drawn later come out unrotated.
                    Page(page_index).Dispose()
                    Page(page_index) = XGraphics.FromPdfPage(mypage)
                    Page(page_index).RotateAtTransform(rotatevalue, myCenterPoint)
                    Page(page_index).DrawString("DO NOT USE!", myFont, XBrushes.Black, myCenterPoint)
                    Page(page_index).Dispose()
                    Page(page_index) = XGraphics.FromPdfPage(mypage)
                End If

            Next 'This loop is through all the heats for a session

        Next   ' next loop for a session

        ' Headers and footers wait until all pages exist because the footer shows each page number
        ' against MyNumPages. The last page's width and height serve for all pages, each of which
        ' got the same landscape DefinePaper2 call.
        MyNumPages = page_index
        For page_index = 1 To MyNumPages
            WritePaperHeader5(Page(page_index), HeaderName, True, True)
            WritePaperFooter2(Page(page_index), page_index, MyNumPages, pgx_Width, pgy_Height)
        Next
        Try
            ' CreateDirectory does nothing when the folder exists. Any failure here, in saving or
            ' in DumpLogosToFile shows the exception message instead of the success message.
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            ' The file name is appended directly to the folder name, so that name has to end with
            ' a separator; spFullPrintName keeps the path after the call.
            spFullPrintName = spFullPrintFolderName & HeaderName & ".pdf"
            mysheet.Save(spFullPrintName)
            Call DumpLogosToFile(HeaderName)
            MsgBox("The " & HeaderName & " has been printed to " & spFullPrintName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Writes the paper score sheets, one landscape page per heat: unit names, a column per race,
    ''' then PP, Totals, CF, GT and Pos where the screen has them. PrintType is "All Sessions and
    ''' Finals", "SemiFinals Only", "Finals Only" (these three ask for the print options in frm_PrtSS
    ''' first; Cancel Print prints nothing) or "Including Results" (all, with the entered results).
    ''' </summary>
    Private Sub CommenPrintPaperScoreSheet(ByVal PrintType As String)
        Dim mysheet As New PdfDocument
        Dim Page() As XGraphics
        Dim mypage As PdfPage
        Dim page_index, MyNumPages As Integer
        Dim pgx_Width, pgy_Height, TopMargin, LeftMargin As Integer
        Dim heatFirst, HeatLast As Integer
        Dim HeaderName As String
        Dim WithResults As Boolean = False
        ' SumNames and SumTitles line up with the five columns after the races: index 0 PP, 1
        ' Total, 2 CF, 3 GT, 4 Pos, reached as r - NumRaces - 1.
        Dim SumNames() As String = {"Penalty Points", "Totals", "Carried Forward", "Grand Totals", "Position"}
        Dim SumTitles() As String = {"PP", "Total", "CF", "GT", "Pos"}
        ' PrintOptions is only read after the dialog, so every choice must reach this same array
        ' through frm_PrtSS. For the results printout it stays all False: no hat colours, start
        ' times, arenas or worker lines, and PP only where the heat uses it. Indexes 1 to 8 are
        ' read below.
        Dim PrintOptions(8) As Boolean
        ' Only slots 3 to 6 are set from the data below; the others stay False.
        Dim PrintEnabled(6) As Boolean
        Dim ShowDialog As System.Windows.Forms.DialogResult

        Select Case PrintType
            Case "All Sessions and Finals"
                heatFirst = Comp.FirstSession
                HeatLast = Comp.LastFinal
                HeaderName = "Paper Score Sheets"
            Case "SemiFinals Only"
                heatFirst = Comp.FirstSemiFinal
                HeatLast = Comp.LastSemiFinal
                HeaderName = "Paper Score Sheets SemiFinals"
            Case "Finals Only"
                heatFirst = Comp.FirstFinal
                HeatLast = Comp.LastFinal
                HeaderName = "Paper Score Sheets Finals"
            Case "Including Results"
                heatFirst = Comp.FirstSession
                HeatLast = Comp.LastFinal
                HeaderName = "Score Sheets with Results"
                WithResults = True
            Case Else
                MsgBox("Wrong input to CommenPrintPaperScoreSheet" & PrintType)
                Exit Sub
        End Select

        ' The printout with results prints what the screen shows, without the paper options.
        If Not WithResults Then
            ' Start times are offered once Heat Days, Times and Arenas has saved a default time
            ' (unset it is year 1); arenas, assistant referees and arena party when some heat has them.
            PrintEnabled(3) = Comp.DefaultStartTime.Year >= Now.Year - 110
            ' One heat with an arena, assistant referee or arena party is enough to offer that
            ' option for the whole printout. The checks rely on WorkerNames returning an empty
            ' string when nobody is named.
            For p = heatFirst To HeatLast
                For j = 1 To Comp.OssNumHeats(p)
                    If Comp.HeatArena(p, j) <> "" Then PrintEnabled(4) = True
                    If WorkerNames("AR", p, j) <> "" Then PrintEnabled(5) = True
                    If WorkerNames("AP", p, j) <> "" Then PrintEnabled(6) = True
                Next
            Next
            With New frm_PrtSS(PrintOptions, PrintEnabled)
                ' The result is read before Dispose; only Cancel stops, and any other result goes
                ' on to print.
                ShowDialog = .ShowDialog
                .Dispose()
            End With
            If ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' Pen and fonts are shared by all pages because the grid uses fixed sizes.
        Dim myPen As New XPen(XColors.Gray, 1)
        Dim HeadFont As New XFont(spPaperFontName, 16, XFontStyleEx.BoldItalic)
        Dim NameFont As New XFont(spPaperFontName, 11, XFontStyleEx.BoldItalic)
        Dim ColFont As New XFont(spPaperFontName, 8, XFontStyleEx.Bold)
        For p = heatFirst To HeatLast
            ' Unlike the heat info sheets, finals here print in ascending heat order.
            For j = 1 To Comp.OssNumHeats(p)
                page_index = page_index + 1
                mypage = mysheet.AddPage
                ReDim Preserve Page(page_index)
                Page(page_index) = XGraphics.FromPdfPage(mypage)
                DefinePaper2(mypage, "Landscape", pgx_Width, pgy_Height, TopMargin, LeftMargin)
                Dim gfx As XGraphics = Page(page_index)
                Dim NumRaces As Integer = Comp.OsxNumRaces(p, j)
                Dim NameWidth As Integer = 180
                Dim RowHeight As Integer = 30
                ' Columns 1 to NumRaces are the races, then PP, Totals, CF, GT and Pos. As on the
                ' screen, PP shows where the heat uses penalty points (or on every page if chosen),
                ' and CF and GT where something is carried forward.
                Dim Cols As New List(Of Integer)(Enumerable.Range(1, NumRaces + 5))
                ' With 4 races Cols starts as 1 to 9, where 5 is PP, 6 Total, 7 CF, 8 GT and 9
                ' Pos. Total and Pos are never removed, so Cols.Count is at least 2 and the width
                ' division never divides by zero.
                If Not (PrintOptions(7) Or Comp.OssUsePP(p, j)) Then Cols.Remove(NumRaces + 1)
                ' CF and GT are dropped on the first session. They are also dropped on any heat
                ' that is not a session, unless CFtoFinals is set or it is the second of a double
                ' final.
                If Comp.isFirstSession(p) Or Not (Comp.isSession(p) Or Comp.CFtoFinals Or Comp.isSecondDblFinal(p)) Then
                    Cols.Remove(NumRaces + 3)
                    Cols.Remove(NumRaces + 4)
                End If
                ' AndAlso leaves CF alone unless option 8 is chosen. Remove returns True only if
                ' CF was still there, and then CF moves to the front, so 4 races with PP dropped
                ' give 7, 1, 2, 3, 4, 6, 8, 9.
                If PrintOptions(8) AndAlso Cols.Remove(NumRaces + 3) Then Cols.Insert(0, NumRaces + 3)
                ' The name column is fixed; the race and sum columns share the rest of the width.
                Dim ColWidth As Integer = (pgx_Width - 2 * spPaperMargin - NameWidth) / Cols.Count
                Dim Y As Integer = TopMargin + 10
                Dim myHeatDesc As String = Comp.HeatDesc(p, j, Comp.OssNumHeats(p), True, False, True, False)
                If Comp.isSession(p) Then myHeatDesc = Comp.SessionDesc(p, False, False) & ", " & myHeatDesc
                ' HH:mm prints a 24-hour time; Trim drops the leading space when the weekday is
                ' empty.
                If PrintOptions(3) Then myHeatDesc = myHeatDesc & ", " & Trim(Comp.HeatStartWeekday(p, j) & " " & Comp.HeatStartTime(p, j).ToString("HH:mm"))
                If PrintOptions(4) And Comp.HeatArena(p, j) <> "" Then myHeatDesc = myHeatDesc & ", " & Comp.HeatArena(p, j)
                gfx.DrawString(ValPrtTxt(myHeatDesc), HeadFont, XBrushes.Black, spPaperMargin, Y, XStringFormats.TopLeft)
                Y = Y + 30

                ' Race and sum columns start after the name column, and ColWidth is the remaining
                ' width over Cols.Count, rounded as Integer. With an 842-point width and 30-point
                ' margins, 842 - 60 - 180 = 602, so 8 columns are 75 points wide.
                Dim X As Integer = spPaperMargin + NameWidth
                For Each r In Cols
                    gfx.DrawRectangle(myPen, X, Y, ColWidth, RowHeight)
                    If r <= NumRaces Then
                        gfx.DrawString(ValPrtTxt(Comp.OsxRaces(p, j, r)), ColFont, XBrushes.Black, X + ColWidth / 2, Y + RowHeight / 2, XStringFormats.Center)
                    Else
                        ' An r past NumRaces maps to a sum title; for example, 7 with 4 races
                        ' gives SumTitles(2), CF.
                        gfx.DrawString(SumTitles(r - NumRaces - 1), ColFont, XBrushes.Black, X + ColWidth / 2, Y + RowHeight / 2, XStringFormats.Center)
                    End If
                    X = X + ColWidth
                Next
                Y = Y + RowHeight

                ' Each line gets a name cell and one box per column, left empty unless results are
                ' printed.
                For L = 1 To Comp.OssNumLines(p, j)
                    gfx.DrawRectangle(myPen, spPaperMargin, Y, NameWidth, RowHeight)
                    gfx.DrawString(ValPrtTxt(Comp.OssUnitName(p, j, L)), NameFont, XBrushes.Black, spPaperMargin + 4, Y + RowHeight / 2, XStringFormats.CenterLeft)
                    ' The hat colour of the line, as the score sheet shows it beside the line; the short
                    ' code goes on the colour in a letter colour that reads on it.
                    If PrintOptions(1) Then
                        ' OSSTPIHatColor is indexed by line number only, so line L shows the same
                        ' hat colour on every page. The swatch is a 12-point square 4 points in
                        ' from the right of the name cell, drawn opaque from the colour's RGB
                        ' alone.
                        Dim hc As Color = Comp.OSSTPIHatColor(L)
                        gfx.DrawRectangle(myPen, New XSolidBrush(XColor.FromArgb(hc.R, hc.G, hc.B)), spPaperMargin + NameWidth - 16, Y + 2, 12, 12)
                        ' The short code is centred on the swatch only when options 1 and 2 are
                        ' both chosen; the colour name goes at the cell's bottom right.
                        If PrintOptions(2) Then gfx.DrawString(ValPrtTxt(Comp.OSSTPIHatColShortCode(L)), ColFont, ShortCodeColor(hc), spPaperMargin + NameWidth - 10, Y + 8, XStringFormats.Center)
                        gfx.DrawString(ValPrtTxt(Comp.OSSTPIHatColName(L)), ColFont, XBrushes.Black, spPaperMargin + NameWidth - 4, Y + RowHeight - 2, XStringFormats.BottomRight)
                    End If
                    X = spPaperMargin + NameWidth
                    For Each r In Cols
                        gfx.DrawRectangle(myPen, X, Y, ColWidth, RowHeight)
                        If WithResults Then
                            If r <= NumRaces Then
                                ' A race cell gets both the race result and the race sum drawn
                                ' into the same box.
                                PrintPoints2(gfx, "Race Result", p, j, r, L, X, Y, ColWidth, RowHeight)
                                PrintPoints2(gfx, "Race Sum", p, j, r, L, X, Y, ColWidth, RowHeight)
                            Else
                                ' Sum cells pass race 0 and the long SumNames entry for the
                                ' column.
                                PrintSums(gfx, SumNames(r - NumRaces - 1), p, j, 0, L, X, Y, ColWidth, RowHeight)
                            End If
                        End If
                        X = X + ColWidth
                    Next
                    Y = Y + RowHeight
                Next
                ' The assistant referee line moves Y down 20, so an arena party line printed after
                ' it sits below it.
                If PrintOptions(5) Then
                    gfx.DrawString(txtF00T232 & ": " & WorkerNames("AR", p, j), NameFont, XBrushes.Black, spPaperMargin, Y + 10, XStringFormats.TopLeft)
                    Y = Y + 20
                End If
                If PrintOptions(6) Then gfx.DrawString(txtF00T231 & ": " & WorkerNames("AP", p, j), NameFont, XBrushes.Black, spPaperMargin, Y + 10, XStringFormats.TopLeft)
            Next
        Next

        ' As on the heat info sheets, headers and footers wait for the final page count.
        MyNumPages = page_index
        For page_index = 1 To MyNumPages
            WritePaperHeader5(Page(page_index), HeaderName, True, True)
            WritePaperFooter2(Page(page_index), page_index, MyNumPages, pgx_Width, pgy_Height)
        Next
        Try
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            spFullPrintName = spFullPrintFolderName & HeaderName & ".pdf"
            mysheet.Save(spFullPrintName)
            Call DumpLogosToFile(HeaderName)
            MsgBox("The " & HeaderName & " has been printed to " & spFullPrintName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The assistant referees ("AR") or arena party ("AP") of a heat, as the Assistant Referees and
    ''' Equipment Arena Party screens keep them, joined with commas.
    ''' </summary>
    Private Function WorkerNames(ByVal FormType As String, ByVal s As Integer, ByVal h As Integer) As String
        ' FormType "AP" reads the arena party and any other value reads the assistant referees,
        ' from entry 1 to that heat's line count.
        Dim Names As New List(Of String)
        For i = 1 To If(FormType = "AP", Comp.ApNumLines(s, h), Comp.ArNumLines(s, h))
            Names.Add(If(FormType = "AP", Comp.AP(s, h, i), Comp.AR(s, h, i)))
        Next
        ' Blank entries are dropped before joining, so "X", "" and "Y" give "X, Y", and a heat
        ' with no names gives an empty string.
        Return String.Join(", ", Names.Where(Function(n) n <> ""))
    End Function

End Class
