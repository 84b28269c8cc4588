' Draws competition results onto PdfSharp pages, builds the individual end-results PDF, and
' assembles a line-per-value text summary that is uploaded with the competition info. The drawing
' helpers read one value from Comp by session, heat, race and line indices, convert it with
' Text2Double and ValPrtTxt, and center it in a box given by the caller. The end-results button
' lays out entries page by page, keeps a running line number and heat across units, and writes
' headers and footers only after every page exists, because the footer needs the total page count.
' The upload button prints session results, turns the competition info and the summary text into
' bytes, and hands both to FtpUpload. UploadLiveStream1 checks competition settings and the
' country before starting a background worker.
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.IO
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

#Region "RESULTS SUMMARY AND END RESULTS PRINTING"


#Region "Print Points"
    ''' <summary>
    ''' Draws one race value centered in the box whose top-left corner is (X, Y) and whose size is
    ''' xLength by yHeight. "Race Result" reads Comp.OssRRE in red and "Race Sum" reads Comp.OssRRS
    ''' in blue, both at 12 points. Any other FieldType only shows a message box.
    ''' </summary>
    Private Sub PrintPoints1( _
        ByVal gfx As XGraphics, _
        ByVal FieldType As String, _
        ByVal S As Integer, _
        ByVal H As Integer, _
        ByVal R As Integer, _
        ByVal L As Integer, _
        ByVal X As Integer, _
        ByVal Y As Integer, _
        ByVal xLength As Integer, _
        ByVal yHeight As Integer)


        ' Declare the variables used in the procedure
        Dim myBrush As XSolidBrush
        Dim fontHeight As Integer
        Dim myFont As XFont
        Dim thisCode As Double
        Dim i As Integer
        Dim row As Integer

        ' Determine Placement
        i = X + (xLength / 2)
        ' The divisions give Doubles that VB rounds to the nearest even integer when storing them
        ' in Integers. For example, X=100 and xLength=45 gives 122.5, which is stored as 122.
        row = Y + (yHeight / 2)

        Select Case FieldType
            Case "Race Result"
                thisCode = Text2Double(Comp.OssRRE(S, H, R, L))
                fontHeight = 12
                myBrush = XBrushes.Red
            Case "Race Sum"
                thisCode = Text2Double(Comp.OssRRS(S, H, R, L))
                fontHeight = 12
                myBrush = XBrushes.Blue
            Case Else
                MsgBox("Invalid input value for PrintPoints: " & FieldType)
        End Select

        myFont = New XFont(spPaperFontName, fontHeight, XFontStyleEx.BoldItalic)
        ' XStringFormats.Center centers the text on the point (i, row), so that point has to be
        ' the middle of the box.
        gfx.DrawString(ValPrtTxt(thisCode), myFont, myBrush, i, row, XStringFormats.Center)

    End Sub
    ''' <summary>
    ''' Puts both race values side by side in one box instead of both at its middle. The result is
    ''' centered at 30% of the width and the sum at 70%. For example, X=100 and xLength=200 place
    ''' the result at 160 and the sum at 240, both at half the height.
    ''' </summary>
    Private Sub PrintPoints2( _
        ByVal gfx As XGraphics, _
        ByVal FieldType As String, _
        ByVal S As Integer, _
        ByVal H As Integer, _
        ByVal R As Integer, _
        ByVal L As Integer, _
        ByVal X As Integer, _
        ByVal Y As Integer, _
        ByVal xLength As Integer, _
        ByVal yHeight As Integer)

        'This is just like the one above, but has two dedicated point fields.


        ' Declare the variables used in the procedure
        Dim myBrush As XSolidBrush
        Dim fontHeight As Integer
        Dim myFont As XFont
        Dim thisCode As Double
        Dim i As Integer
        Dim row As Integer

        Select Case FieldType
            Case "Race Result"
                i = X + (0.3 * xLength)
                row = Y + (0.5 * yHeight)
                thisCode = Text2Double(Comp.OssRRE(S, H, R, L))
                fontHeight = 12
                myBrush = XBrushes.Red
            Case "Race Sum"
                i = X + (0.7 * xLength)
                row = Y + (0.5 * yHeight)
                thisCode = Text2Double(Comp.OssRRS(S, H, R, L))
                fontHeight = 12
                myBrush = XBrushes.Blue
            Case Else
                MsgBox("Invalid input value for PrintPoints: " & FieldType)
        End Select

        myFont = New XFont(spPaperFontName, fontHeight, XFontStyleEx.BoldItalic)
        gfx.DrawString(ValPrtTxt(thisCode), myFont, myBrush, i, row, XStringFormats.Center)
    End Sub
    ''' <summary>
    ''' Draws a line-level figure (penalty points, total, carried forward, grand total or position)
    ''' centered in the box at 16 points. These values take no race index, so L selects the line
    ''' within session S and heat H. Penalty points are red and every other figure is blue.
    ''' </summary>
    Private Sub PrintSums( _
        ByVal gfx As XGraphics, _
        ByVal FieldType As String, _
        ByVal S As Integer, _
        ByVal H As Integer, _
        ByVal R As Integer, _
        ByVal L As Integer, _
        ByVal X As Integer, _
        ByVal Y As Integer, _
        ByVal xLength As Integer, _
        ByVal yHeight As Integer)

        ' Declare the variables used in the procedure
        Dim myBrush As XSolidBrush
        Dim fontHeight As Integer
        Dim myFont As XFont
        Dim SumNumber As Double
        Dim i As Integer
        Dim row As Integer

        ' Determine Placement
        i = X + (xLength / 2)
        row = Y + (yHeight / 2)

        Select Case FieldType
            Case "Penalty Points"
                SumNumber = Text2Double(Comp.OssPP(S, H, L))
                fontHeight = 16
                myBrush = XBrushes.Red
            Case "Totals"
                SumNumber = Text2Double(Comp.OssTotal(S, H, L))
                fontHeight = 16
                myBrush = XBrushes.Blue
            Case "Carried Forward"
                SumNumber = Text2Double(Comp.OssCF(S, H, L))
                fontHeight = 16
                myBrush = XBrushes.Blue
            Case "Grand Totals"
                SumNumber = Text2Double(Comp.OssGT(S, H, L))
                fontHeight = 16
                myBrush = XBrushes.Blue
            Case "Position"
                SumNumber = Text2Double(Comp.OssPos(S, H, L))
                fontHeight = 16
                myBrush = XBrushes.Blue
            Case Else
                MsgBox("Invalid input value for PrintPoints: " & FieldType)
        End Select

        myFont = New XFont(spPaperFontName, fontHeight, XFontStyleEx.BoldItalic)
        gfx.DrawString(ValPrtTxt(SumNumber), myFont, myBrush, i, row, XStringFormats.Center)

    End Sub
#End Region

#Region "Shortcode Colors"
    ''' <summary>
    ''' Picks a letter brush that contrasts with a unit's color. The match compares ARGB integers,
    ''' so a color only hits a named case when its ARGB equals that named color exactly. For
    ''' example, Color.FromArgb(255, 0, 0) matches Red.
    ''' </summary>
    Private Function ShortCodeColor(ByVal tmpColor As Color) As XBrush
        ' This function takes in a color for a unit and returns the color the letter 
        ' should be printed if the background is the same color as the unit.

        Select Case tmpColor.ToArgb
            Case Color.Red.ToArgb
                ShortCodeColor = XBrushes.White
            Case Color.Green.ToArgb
                ShortCodeColor = XBrushes.White
            Case Color.Yellow.ToArgb
                ShortCodeColor = XBrushes.Black
            Case Color.Blue.ToArgb
                ShortCodeColor = XBrushes.White
            Case Color.White.ToArgb
                ShortCodeColor = XBrushes.Black
            Case Color.Purple.ToArgb
                ShortCodeColor = XBrushes.White
            Case Color.Red.ToArgb
                ShortCodeColor = XBrushes.White
            Case Color.Orange.ToArgb
                ShortCodeColor = XBrushes.Black
            Case Else
                ' Colors that match no named case fall back to HSL lightness, which is (max + min)
                ' / 2 of the RGB channels. Gray (128,128,128) gives about 0.50 and gets black.
                ' Navy (0,0,128) gives about 0.25 and gets white, because it is not equal to
                ' Color.Blue (0,0,255).
                If (tmpColor.GetBrightness > 0.4) Then
                    ShortCodeColor = XBrushes.Black
                Else
                    ShortCodeColor = XBrushes.White
                End If
        End Select

    End Function
#End Region

#Region "Calculate supporting heat"
    ''' <summary>
    ''' Returns text naming the heat whose result produced the final letter. A jumpsH of "0" means
    ''' the current heat, semi-final or final. An empty jumpsH means a custom setup. Any other value
    ''' is a count of heats to step forward from thisH, and CInt throws if that text is not numeric.
    ''' </summary>
    Private Function CalculateSuportingHeat( _
        ByVal thisS As Integer, _
        ByVal thisH As Integer, _
        ByVal jumpsH As String, _
        ByVal NumHeats As Integer) As String
        ' This function is designed to set the heat from which the final letter was 
        ' derived.

        Dim i As Integer
        i = thisH

        ' If "0" is given but none of the three session checks is true, the code falls through to
        ' the loop. The loop then runs zero times and the current heat's description is returned.
        If jumpsH = "0" Then
            If Comp.isSession(thisS) Then
                Return "From this Heat"
            End If
            If Comp.isSemiFinal(thisS) Then
                Return "From this Semi-Final"
            End If
            If Comp.isFinal(thisS) Then
                Return "From this Final"
            End If
        End If

        If jumpsH = "" Then
            Return "Custom setup, see detailed list"
        End If

        ' Steps the heat number once per count, wrapping from NumHeats back to 1; the loop
        ' variable is only a counter. For example, thisH=3, jumpsH="2" and NumHeats=4 go 3→4→1 and
        ' return the description of heat 1.
        For h As Integer = thisH To thisH + CInt(jumpsH) - 1
            If i < NumHeats Then
                i = i + 1
            Else
                i = 1
            End If
        Next

        Return "From " & Comp.HeatDesc(thisS, i, NumHeats, True, False, False, False)


    End Function
#End Region

#Region "Button: Print Individual End Results"
    ''' <summary>
    ''' Builds the individual end-results PDF. Each unit taken from the last session index prints
    ''' one two-line entry per rider. The first line holds the number, rider, pony and final letter
    ''' with points. The second line holds the club and the pony details. Pages are added as entries
    ''' overflow, and the file is saved to the print folder.
    ''' </summary>
    Private Sub btn_PrintIndividualEndResults_Click( _
       ByVal sender As System.Object, _
       ByVal e As System.EventArgs) Handles btn_PrintIndividualEndResults.Click

        'This prints the end results in rider/pony/club format.

        ' Declare variables
        Dim H, H0 As Integer
        Dim NewPage As Boolean
        Dim tmptext2 As String
        Dim FontHeadColTitle As XFont
        Dim FontRows As XFont
        Dim FontHeadSubTitle As XFont
        Dim FontClubs As XFont
        Dim spPrintCol1 As Integer
        Dim spPrintCol2 As Integer
        Dim spPrintCol3 As Integer
        Dim spPrintCol4 As Integer
        Dim spPrintCol5 As Integer

        Dim PrevPTH As String ' To save the Preview Heat, Semi Final, Final Letter
        Dim Y As Integer
        Dim Ys, Ye As Integer
        Dim PrintEvent As String
        Dim gfx() As XGraphics
        Dim PageNum As Integer
        Dim pHeight As Integer
        Dim pWidth As Integer

        Dim tmpLine2 As String
        Dim tmpLine4 As String

        Dim ft14Height As Integer
        Dim ft12Height As Integer
        Dim ft12HeightPedigree As Integer
        Dim ft10HeightClubs As Integer

        Dim UnitNumberWidth As Integer

        Dim HeaderHeight As Integer
        Dim RowHeight As Integer
        Dim PedigreeHeight As Integer
        Dim ClubsHeight As Integer

        Dim PosX1, PosX2, PosX3 As Integer
        Dim PosXClub, PosXPedigree As Integer

        Dim PosY As Integer
        Dim CurHeat As Integer

        ' PrintEvent is used as the page header title, the PDF file name and the argument to
        ' DumpLogosToFile.
        PrintEvent = "Individual End Results"

        PageNum = 0

        ' Set the X coordinates of the Columns
        spPrintCol1 = spPaperMargin
        ' Column positions for the Host/Branch/Type/Event/Class block that is repeated at the top
        ' of each page.
        spPrintCol2 = 150
        spPrintCol3 = 270
        spPrintCol4 = 360
        spPrintCol5 = 480

        PosX1 = spPaperMargin
        ' Row layout: the rider text starts at UnitNumberWidth, leaving room for the number at
        ' PosX1, and the club line is indented 10 points past it.
        UnitNumberWidth = 60
        PosX2 = 350
        PosX3 = 500
        PosXClub = UnitNumberWidth + 10
        PosXPedigree = 200

        HeaderHeight = 14
        RowHeight = 12
        PedigreeHeight = 12
        ClubsHeight = 10


        'create a new PDF document
        Dim document As PdfDocument = New PdfDocument()

        'Set the fonts that will be used for text input to the pages
        FontHeadColTitle = New XFont( _
           spPaperFontName, HeaderHeight, XFontStyleEx.BoldItalic)

        FontRows = New XFont( _
          spPaperFontName, RowHeight, XFontStyleEx.Italic)

        FontHeadSubTitle = New XFont( _
          spPaperFontName, PedigreeHeight, XFontStyleEx.BoldItalic)

        FontClubs = New XFont( _
          spPaperFontName, ClubsHeight, XFontStyleEx.Italic)

        ' ystart is the extra gap added after each two-line entry and is counted in spH.
        Dim ystart As Integer = 4

        ' Starting with NewPage True makes the first rider create page 1 before anything is drawn.
        NewPage = True
        Dim spH As Integer
        Dim TotPages As Integer
        Dim PrintHeader As String = Nothing
        Dim HeaderLine As Integer
        Dim JJ As Integer
        HeaderLine = 0
        ' PosY counts every rider printed. H0 counts units within the heat CurHeat, whose final
        ' letter is held in tmptext2.
        PosY = 1
        PrevPTH = "A"
        H0 = 1
        CurHeat = 1

        'loop for each session, semifinal and final
        For H = 1 To Comp.OssNumTPI(Comp.TotNumSessions())

            PrintHeader = SesPreResUnitID(Comp.TotNumSessions(), H)

            ' HeaderLine takes PosY at the start of the unit, so every rider in a unit shares one
            ' number. With 4 riders per unit, the units are numbered 1), 5), 9).
            HeaderLine = PosY

            tmptext2 = FinalLetter2(True, CurHeat)

            For JJ = 1 To Comp.NumRidersInUnit()

                If NewPage = True Then
                    NewPage = False

                    Dim page As PdfPage = document.AddPage()
                    DefinePaper2(page, "Portrait", pWidth, pHeight, Ys, Ye)
                    Y = Ys
                    'initiates the graphic
                    PageNum = PageNum + 1
                    ' gfx is indexed from 1 by page number, and slot 0 stays empty; the header and
                    ' footer loop relies on this indexing.
                    ReDim Preserve gfx(PageNum)
                    gfx(PageNum) = XGraphics.FromPdfPage(page)
                    Y = Y + 10

                    ' Font heights are measured once, on the first page, and reused. spH is the
                    ' height of one full entry and is used for the overflow check.
                    If PageNum = 1 Then
                        Dim ftSize As XSize
                        ftSize = gfx(1).MeasureString("QWERTY", FontHeadColTitle)
                        ft14Height = ftSize.Height
                        ftSize = gfx(1).MeasureString("QWERTY", FontRows)
                        ft12Height = ftSize.Height
                        ftSize = gfx(1).MeasureString("QWERTY", FontHeadSubTitle)
                        ft12HeightPedigree = ftSize.Height
                        ftSize = gfx(1).MeasureString("QWERTY", FontClubs)
                        ft10HeightClubs = ftSize.Height
                        spH = ft12HeightPedigree + ft10HeightClubs + ystart
                    End If

                    gfx(PageNum).DrawString(ValPrtTxt("Host"), FontHeadColTitle, XBrushes.Black, spPrintCol1, Y, XStringFormats.TopLeft)
                    gfx(PageNum).DrawString(ValPrtTxt("Branch"), FontHeadColTitle, XBrushes.Black, spPrintCol2, Y, XStringFormats.TopLeft)
                    gfx(PageNum).DrawString(ValPrtTxt("Type"), FontHeadColTitle, XBrushes.Black, spPrintCol3, Y, XStringFormats.TopLeft)
                    gfx(PageNum).DrawString(ValPrtTxt("Event"), FontHeadColTitle, XBrushes.Black, spPrintCol4, Y, XStringFormats.TopLeft)
                    gfx(PageNum).DrawString(ValPrtTxt("Class"), FontHeadColTitle, XBrushes.Black, spPrintCol5, Y, XStringFormats.TopLeft)
                    Y = Y + ft14Height

                    gfx(PageNum).DrawString(ValPrtTxt(Comp.HostName), FontRows, XBrushes.Black, spPrintCol1, Y, XStringFormats.TopLeft)
                    gfx(PageNum).DrawString(ValPrtTxt("Mounted Games"), FontRows, XBrushes.Black, spPrintCol2, Y, XStringFormats.TopLeft)
                    gfx(PageNum).DrawString(ValPrtTxt(Comp.DisplayTypeAsText(False)), FontRows, XBrushes.Black, spPrintCol3, Y, XStringFormats.TopLeft)
                    gfx(PageNum).DrawString(ValPrtTxt(Comp.EventLevel), FontRows, XBrushes.Black, spPrintCol4, Y, XStringFormats.TopLeft)
                    gfx(PageNum).DrawString(ValPrtTxt(Comp.ClassLevel), FontRows, XBrushes.Black, spPrintCol5, Y, XStringFormats.TopLeft)
                    Y = Y + ft12Height + 15

                End If


                gfx(PageNum).DrawString(ValPrtTxt(HeaderLine & ")"), FontHeadSubTitle, XBrushes.Black, PosX1, Y, XStringFormats.TopCenter)

                ' Builds the first line as the rider name, then " (start number)" and " /
                ' licence", each added only when the value is not empty.
                tmpLine2 = Comp.RiderName(PrintHeader, JJ)
                If Not String.IsNullOrEmpty(Comp.RiderStartNumber(PrintHeader, JJ)) Then
                    tmpLine2 = tmpLine2 & " (" & Comp.RiderStartNumber(PrintHeader, JJ) & ")"
                End If
                If Not String.IsNullOrEmpty(Comp.RiderLicence(PrintHeader, JJ)) Then
                    tmpLine2 = tmpLine2 & " / " & Comp.RiderLicence(PrintHeader, JJ)
                End If

                gfx(PageNum).DrawString(ValPrtTxt(tmpLine2), FontHeadSubTitle, XBrushes.Black, UnitNumberWidth, Y, XStringFormats.TopLeft)

                gfx(PageNum).DrawString(ValPrtTxt(Comp.PonyName(PrintHeader, JJ)), FontHeadSubTitle, XBrushes.Black, PosX2, Y, XStringFormats.TopLeft)

                gfx(PageNum).DrawString(ValPrtTxt(tmptext2 & ", " & SesPreResPoints(Comp.TotNumSessions(), H) & " points"), FontHeadSubTitle, XBrushes.Black, PosX3, Y, XStringFormats.TopLeft)

                'Print Club Name, Horse Licence...etc on 2nd of 2 lines 
                Y = Y + ft12HeightPedigree
                gfx(PageNum).DrawString(ValPrtTxt(Comp.RiderClub(PrintHeader, JJ)), FontClubs, XBrushes.Black, PosXClub, Y, XStringFormats.TopLeft)
                '    Print Pony owner
                tmpLine4 = Comp.PonySex(PrintHeader, JJ) & " / " & Comp.PonyLicence(PrintHeader, JJ) & " / " & Comp.PonyAge(PrintHeader, JJ) & " / " & Comp.PonyOwner(PrintHeader, JJ)
                gfx(PageNum).DrawString(ValPrtTxt(tmpLine4), FontClubs, XBrushes.Black, PosXPedigree, Y, XStringFormats.TopLeft)

                Y = Y + ft10HeightClubs + ystart

                'Reset the page when the page overflows
                If Y + spH > Ye Then
                    NewPage = True
                End If
                PosY = PosY + 1
            Next

            ' After each unit, H0 advances, and when it passes the number of lines in heat
            ' CurHeat, the next heat's letter is loaded. With 3 lines in heat 1, units 1–3 get
            ' heat 1's letter and unit 4 gets heat 2's.
            H0 = H0 + 1
            If H0 > Comp.OssNumLines(Comp.TotNumSessions(), CurHeat) Then
                H0 = 1
                CurHeat = CurHeat + 1
                tmptext2 = FinalLetter2(True, CurHeat)
            End If
        Next

        'Print Page Headers and Footers
        TotPages = PageNum
        For PageNum = 1 To TotPages
            WritePaperHeader5(gfx(PageNum), PrintEvent, True, True)
            WritePaperFooter2(gfx(PageNum), PageNum, TotPages, pWidth, pHeight)
        Next

        'record our data file...if the directory does not exist this command puts it in place
        Try
            ' CreateDirectory does nothing when the folder already exists. Any failure from it,
            ' from the save or from the logo dump is shown as a message instead of being thrown.
            Directory.CreateDirectory(spFullPrintFolderName)

            spFullPrintName = spFullPrintFolderName & PrintEvent & ".pdf"
            document.Save(spFullPrintName)
            DumpLogosToFile(PrintEvent)
            MsgBox("The " & PrintEvent & " has been printed to " & spFullPrintName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
#End Region

#Region "Upload"
    ''' <summary>
    ''' Prints the session results first, then uploads the competition info and the summary results.
    ''' Both are passed to FtpUpload as byte arrays, together with the file name sn and the tag st.
    ''' </summary>
    Private Sub btn_Upload_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles btn_Upload.Click

        'Update the end/semi-final results on the TP.
        If Comp.NumSemiFinals > 0 Then

        End If
        PrintSessionResultsUserInput(True, "All")

        Dim comp_bytes() As Byte = String2ByteArray(CreateWebCompInfo(1))

        Dim st, sn As String
        Dim sum_bytes() As Byte = String2ByteArray(CreateWebSummaryResultsV2())

        sn = "Summary Results.pdf"
        st = "SumRes"
        FtpUpload(True, 1, GP_Country, Comp.ID, comp_bytes, sum_bytes, sn, st)

    End Sub

#End Region

#Region "Create Web Summary Results"

    ''' <summary>
    ''' Builds the summary as one value per line with no labels, so the order of the blocks is the
    ''' format. Sessions and semi-finals are numbered 1 to NumSessions+NumSemiFinals, and finals
    ''' follow them. For example, 3 sessions, 1 semi-final and 1 final give four TPI counts, then
    ''' line counts for the first final's heats, then five hasCF lines.
    ''' </summary>
    Private Function CreateWebSummaryResultsV2() As String
        Dim A, B As Integer
        Dim S, H As Integer

        Dim ftpContents As String = ""

        ' The version text and a blank line come before the counts.
        ftpContents = sp_thisGP_VersionReleaseFix & vbNewLine

        ftpContents = ftpContents & vbNewLine

        ' Summary results structure:
        ' 1. Number of sessions
        ' 2. Number of semi finals
        ' 3. Number of finals
        ' 4. Number of heats in final
        ' 5. Number of TPIs per session
        ' 6. Number of teams/pairs/riders in each session and heat
        ' 7. hasCF for each session
        ' 8. Session Descriptions
        ' 9. HeatDescription
        ' 10. Type (Rider/Pairs/Team)
        ' 11. Points, P, CF, PT
        ' 12. Session Closed
        ' 13. Heat Closed
        ' 14. Results for Session


        ftpContents = ftpContents & Comp.NumSessions & vbNewLine
        ftpContents = ftpContents & Comp.NumSemiFinals & vbNewLine
        ftpContents = ftpContents & Comp.NumFinals & vbNewLine

        ' The heat count and the per-heat line counts come only from the first final, even when
        ' several finals exist. Without finals, the heat count is written as 0.
        If Comp.NumFinals > 0 Then
            ftpContents = ftpContents & Comp.OssNumHeats(Comp.FirstFinal()) & vbNewLine
        Else
            ftpContents = ftpContents & (0) & vbNewLine
        End If
        For S = 1 To Comp.NumSessions + Comp.NumSemiFinals
            ftpContents = ftpContents & Comp.OssNumTPI(S) & vbNewLine
        Next
        If Comp.NumFinals > 0 Then
            For H = 1 To Comp.OssNumHeats(Comp.FirstFinal())
                ftpContents = ftpContents & Comp.OssNumLines(Comp.FirstFinal(), H) & vbNewLine
            Next
        End If

        For S = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            ftpContents = ftpContents & Comp.hasCF(S) & vbNewLine
        Next

        For S = 1 To Comp.NumSessions + Comp.NumSemiFinals
            ftpContents = ftpContents & Comp.SessionDesc(S, False, True) & vbNewLine
        Next
        ' Heat descriptions are written for every heat of every final, after the session
        ' descriptions.
        For S = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For H = 1 To Comp.OssNumHeats(S)
                ftpContents = ftpContents & Comp.HeatDesc(S, H, Comp.OssNumHeats(S), True, False, True, False) & vbNewLine
            Next
        Next

        ' A type line is written only when Type is Ind, Pair or Team. Otherwise the following
        ' lines move up by one.
        If Comp.Type = "Ind" Then ftpContents = ftpContents & "Riders" & vbNewLine
        If Comp.Type = "Pair" Then ftpContents = ftpContents & "Pairs" & vbNewLine
        If Comp.Type = "Team" Then ftpContents = ftpContents & "Teams" & vbNewLine
        ftpContents = ftpContents & "Points" & vbNewLine
        ftpContents = ftpContents & "P" & vbNewLine
        ftpContents = ftpContents & "CF" & vbNewLine
        ftpContents = ftpContents & "GT" & vbNewLine

        For S = 1 To Comp.NumSessions + Comp.NumSemiFinals
            ftpContents = ftpContents & Comp.SessionClosed(S) & vbNewLine
        Next

        For S = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For H = 1 To Comp.OssNumHeats(S)
                ' A heat counts as closed when its status is Closed or ClosedSorted, and the same
                ' test selects which final heats get results below.
                If ((Comp.OssHS(S, H) = HeatStatus.Closed) Or (Comp.OssHS(S, H) = HeatStatus.ClosedSorted)) Then
                    ftpContents = ftpContents & "True" & vbNewLine
                Else
                    ftpContents = ftpContents & "False" & vbNewLine
                End If
            Next
        Next


        ' Results are written only for closed sessions. Each unit adds its name and total, plus
        ' carried-forward and grand-total lines when the session has CF. The number of lines per
        ' unit therefore depends on hasCF.
        For S = 1 To Comp.NumSessions + Comp.NumSemiFinals
            If Comp.SessionClosed(S) = True Then
                For A = 1 To Comp.OssNumTPI(S)


                    ftpContents = ftpContents & Comp.UnitName(SesPreResUnitID(S, A)) & vbNewLine

                    ftpContents = ftpContents & Comp.OssTotal(SesPreResUnitID(S, A), S) & vbNewLine
                    If Comp.hasCF(S) Then
                        ftpContents = ftpContents & Comp.OssCF(SesPreResUnitID(S, A), S) & vbNewLine
                        ftpContents = ftpContents & Comp.OssGT(SesPreResUnitID(S, A), S) & vbNewLine
                    End If

                Next
            End If
        Next

        ' Final results follow the same layout per line of each closed heat, read by session, heat
        ' and line instead of by unit ID.
        For S = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For H = 1 To Comp.OssNumHeats(S)
                If ((Comp.OssHS(S, H) = HeatStatus.Closed) Or (Comp.OssHS(S, H) = HeatStatus.ClosedSorted)) Then
                    For B = 1 To Comp.OssNumLines(S, H)

                        ftpContents = ftpContents & Comp.OssUnitName(S, H, B) & vbNewLine

                        ftpContents = ftpContents & Comp.OssTotal(S, H, B) & vbNewLine
                        If Comp.hasCF(S) Then
                            ftpContents = ftpContents & Comp.OssCF(S, H, B) & vbNewLine
                            ftpContents = ftpContents & Comp.OssGT(S, H, B) & vbNewLine
                        End If
                    Next
                End If
            Next
        Next

        Return ftpContents

    End Function

    Private Function CreateWebSummaryResults_OLD_v1() As String
        Dim tmpContents As String

        Return tmpContents

    End Function
#End Region

#Region "Instructions for Self Timing Divs"


    ''' <summary>
    ''' Starts the live-stream upload worker only when the competition records more than totals,
    ''' live-stream assist is on, and a country is set. A missing country shows instructions
    ''' instead.
    ''' </summary>
    Private Sub UploadLiveStream1()

        ' If this competition is not meant for auto results recording then exit.
        If (Comp.TotalsOnly = True) Then
            Exit Sub
        End If

        If (Comp.AssistLiveStream = False) Then
            Exit Sub
        End If

        If (GP_Country = "") Then
            ' Slide 25, Step 1: Click on File,
            ' Slide 26, Step 2: Click on Start-Up Parameters
            MsgBox("Area/Country is not set. Please close this competition " & _
                   "and choose 'File - Start-up Parameters' from the main menu. " & _
                   "Then update the Country field in the 'SyveVel Info Center' box.")
            Exit Sub
        End If

        ' Exceptions from starting the worker, such as when it is already running, are caught here
        ' and not shown to the user.
        Try
            bgw_UploadLiveStream1.RunWorkerAsync()
        Catch ex1 As Exception
            If (tpAutoTest = True) Then
            End If
        End Try

    End Sub
#End Region


#End Region

#Region "Live Stream Functions"

#End Region

End Class
