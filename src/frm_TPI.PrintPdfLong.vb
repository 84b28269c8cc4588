' Builds the competition's participant lists as PDF documents with PdfSharp and saves them into
' the print folder. Each print routine reads units through Comp.UnitIdFromIndex for indexes 1 to
' Comp.TotNumTPIs and lays them out page by page. It keeps one XGraphics per page in a 1-based
' array and adds headers and footers to every page only after all data is drawn, because the
' footer needs the final page count. The button handler chooses the long layout: PrintPDFLongNew
' runs only in auto-test number 106, and PrintPDFLongOld runs otherwise. Both print routines here
' read form-level settings for font name, paper type and print folder, and set spFullPrintName to
' the file they save.
Partial Public Class frm_TPI
    Inherits Form

#Region "Printing TPI names"

    ''' <summary>
    ''' Prints one centred name per row, 24 rows per page on A4 and 21 on Letter, and saves the
    ''' result as "Short list.pdf". The per-page title and the later header/footer pass draw on the
    ''' same laGraphics entries, so every page must exist before the second loop runs.
    ''' </summary>
    Private Sub PrintShortOld()
        'Print a short (telephone usable) list of participants names
        '=========================================================
        Dim lnTextYPos As Integer, lnTextFont, lnSmallTextFont As Integer
        Dim laFont As PdfSharp.Drawing.XFont, laSmallFont As PdfSharp.Drawing.XFont
        ' laGraphics is indexed by page number starting at 1, so the header/footer pass after the
        ' data loop can reach every page's drawing surface again.
        Dim laGraphics() As PdfSharp.Drawing.XGraphics, lnLineHeight As Integer
        Dim laPage As PdfSharp.Pdf.PdfPage, lnTextXPos As Integer
        Dim lnCurrPage, lnPageWidth, lnPageHeight, lnTextFieldXPos, lnTotNumPages As Integer
        Dim laPdfDoc As PdfSharp.Pdf.PdfDocument, lnTextFieldYPos As Single
        Dim lnNumCharsInLongestName As Integer, lcBlurb As String, lnCurrLine As Integer = 0
        Dim lcNames() As String
        Dim lcPartisipantsType As String

        Dim lnLinesPerPage As Integer
        Dim lbNewDataPageNeeded As Boolean = True

        lnTextFont = 22
        lnSmallTextFont = 18

        lcBlurb = "Short list"

        laPdfDoc = New PdfSharp.Pdf.PdfDocument
        laFont = New PdfSharp.Drawing.XFont(spPaperFontName, lnTextFont, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
        laSmallFont = New PdfSharp.Drawing.XFont(spPaperFontName, lnSmallTextFont, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
        ' Row pitch comes from measuring "Aj" in the small font, a sample with a tall capital and
        ' a descender. Each name then advances by that height plus 3 points.
        lnLineHeight = FindPrintLineXSize("Aj", laSmallFont).Height

        'Build the team member list:
        ReDim lcNames(Comp.TotNumTPIs)

        ' lcNames is sized TotNumTPIs + 1 and filled from index 1, so slot 0 is unused. The three
        ' competition types fill it the same way and differ only in the plural shown in the page
        ' title. Any other Comp.Type leaves every name and the plural unset.
        Select Case Comp.Type
            Case "Ind"
                lcPartisipantsType = "riders"
                For lnCurrLine = 1 To Comp.TotNumTPIs
                    lcNames(lnCurrLine) = Comp.UnitName(Comp.UnitIdFromIndex(lnCurrLine, 1))
                Next
            Case "Pair"
                lcPartisipantsType = "pairs"
                For lnCurrLine = 1 To Comp.TotNumTPIs
                    lcNames(lnCurrLine) = Comp.UnitName(Comp.UnitIdFromIndex(lnCurrLine, 1))
                Next
            Case "Team"
                lcPartisipantsType = "teams"
                For lnCurrLine = 1 To Comp.TotNumTPIs
                    lcNames(lnCurrLine) = Comp.UnitName(Comp.UnitIdFromIndex(lnCurrLine, 1))
                Next
        End Select

        ' Any paper type other than A4 or Letter leaves lnLinesPerPage at 0. The page test below
        ' is then true for every entry, so each name gets a page of its own.
        Select Case GP_PaperType
            Case "A4"
                lnLinesPerPage = 24
            Case "Letter"
                lnLinesPerPage = 21
        End Select

        lnCurrPage = 0
        ' Starting far above any page capacity makes the first loop pass create page 1 before
        ' anything is drawn.
        lnCurrLine = 99999

        For lnTPI = 1 To Comp.TotNumTPIs
            ' A new page starts once the current one holds lnLinesPerPage names. With 24 per A4
            ' page, 50 entries give pages of 24, 24 and 2.
            If lnCurrLine >= lnLinesPerPage Then
                laPage = laPdfDoc.AddPage

                ' The page width, height and text field start used below are set only by this
                ' call, so it must run before any position is computed on the new page.
                DefinePaper2(laPage, "Portrait", lnPageWidth, lnPageHeight, lnTextFieldYPos, lnTextFieldXPos)

                lnCurrLine = 0
                lnCurrPage = lnCurrPage + 1
                ' Preserve keeps the XGraphics of earlier pages while the array grows by one slot
                ' per page.
                ReDim Preserve laGraphics(lnCurrPage)
                laGraphics(lnCurrPage) = PdfSharp.Drawing.XGraphics.FromPdfPage(laPage)

                ' Centre the page header data
                lnTextXPos = lnPageWidth / 2

                ' The title sits 10 points below the text field start. The position then moves
                ' down by the 22-point font size plus 10, so the first name starts below the
                ' title.
                lnTextFieldYPos = lnTextFieldYPos + 10
                ' DateString supplies today's system date, so the title shows the day of printing.
                laGraphics(lnCurrPage).DrawString("***  Registrated " & lcPartisipantsType & " as of " &
                                                  DateString() & " ***",
                                laFont,
                                PdfSharp.Drawing.XBrushes.Black,
                                lnTextXPos,
                                lnTextFieldYPos,
                                PdfSharp.Drawing.XStringFormats.TopCenter)
                lnTextFieldYPos = lnTextFieldYPos + lnTextFont + 10

            End If

            ' Half the page width is converted to an Integer. An odd width such as 595 gives
            ' 297.5, which VB rounds to the even 298, and TopCenter centres the name on that
            ' point.
            lnTextXPos = lnPageWidth / 2
            ' Y advances before drawing. With an "Aj" height of 20 points, for example, each name
            ' row takes 23 points.
            lnTextFieldYPos = lnTextFieldYPos + lnLineHeight + 3
            laGraphics(lnCurrPage).DrawString(ValPrtTxt(lcNames(lnTPI)),
                                              laSmallFont,
                                              PdfSharp.Drawing.XBrushes.Black,
                                              lnTextXPos,
                                              lnTextFieldYPos,
                                              PdfSharp.Drawing.XStringFormats.TopCenter)
            lnCurrLine = lnCurrLine + 1
        Next

        ' The page count is known only after all names are placed, which is why headers and
        ' footers are written in a second pass rather than when each page is created.
        lnTotNumPages = lnCurrPage

        For lnCurrPage = 1 To lnTotNumPages      '^^ Add page number using page count values
            WritePaperHeader5(laGraphics(lnCurrPage), lcBlurb, True, True)
            ' The footer receives both the page number and the total, so that total must be final
            ' before this loop runs.
            WritePaperFooter2(laGraphics(lnCurrPage), lnCurrPage, lnTotNumPages, lnPageWidth, lnPageHeight)
        Next

        'Now save it all:
        Try
            ' CreateDirectory does nothing when the folder already exists.
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            ' The path is built by plain concatenation, so spFullPrintFolderName must already end
            ' with a path separator.
            spFullPrintName = spFullPrintFolderName & lcBlurb & ".pdf"
            ' With no participants, no page has been added and the save runs on an empty document.
            ' Any exception from folder creation, saving or the logo dump goes to the Catch below.
            laPdfDoc.Save(spFullPrintName)
            ' We need to dump the logos, since otherwise it will use the first file as "permanent" file...
            DumpLogosToFile(lcBlurb)
            MsgBox("The " & lcBlurb & " has been printed to " & spFullPrintName)
        Catch ex As Exception
            ' Only the exception message is shown; the method then returns normally without
            ' rethrowing.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btn_PrintShortOLD_Click(sender As Object, e As EventArgs)
    End Sub


    ''' <summary>
    ''' Whichever print routine runs, lcCurrentlyDisplayedTPI must index a valid entry of btn_TpiNum
    ''' when the routine returns, because focus is moved there afterwards.
    ''' </summary>
    Private Sub btn_PrintPDFLong_Click(sender As Object, e As EventArgs) Handles btn_PrintPDFLong.Click
        'Print a full list of participants and their details
        '=========================================================
        'Real main button that also offers a test with the "new" version of this print module:

        If tpAutoTest Then
            ' The new layout runs only in auto-test mode for test number "106". All other runs,
            ' including normal use, get PrintPDFLongOld.
            If tpAutoTestNumber = "106" Then
                PrintPDFLongNew()
            Else
                PrintPDFLongOld()
            End If
        Else
            PrintPDFLongOld()
        End If
        ' We need to set focus back to invoking button or it'll be pressed again when we release "enter"!
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
    End Sub

    ''' <summary>
    ''' Draws a detail list for each competition type. Each unit gets a title row with its name and
    ''' riding colour, followed by rows of member data. Page capacity is counted in units, not text
    ''' rows: 14 individual entries, 10 pairs or 5 teams per page. The vertical pitch is set per
    ''' paper type so that those counts fit.
    ''' </summary>
    Private Sub PrintPDFLongNew()


        'Print a full list of participants and their details
        '=========================================================
        Dim lnTextYPos As Integer, lnTextFontM As Integer, lnTextFontL As Integer, lnTextFontS As Integer
        Dim laFont As PdfSharp.Drawing.XFont, laFontM As PdfSharp.Drawing.XFont, laFontS As PdfSharp.Drawing.XFont
        Dim laGraphics() As PdfSharp.Drawing.XGraphics
        Dim laPage As PdfSharp.Pdf.PdfPage, lnTextXPos As Integer
        Dim lnCurrPage, lnPageWidth, lnPageHeight, lnTextFieldXPos, lnInfoFieldXPos, lnTotNumPages As Integer
        Dim laPdfDoc As PdfSharp.Pdf.PdfDocument, lnTextFieldYPos As Single
        Dim lnInfoBoxXSize As Integer, lnInfoBoxYSize As Integer
        Dim lnNumCharsInLongestName As Integer, lcBlurb As String, lnCurrLine As Integer = 0
        Dim lcPartisipantsType As String
        Dim lnLineHeight As Integer, lnLinesPerPage As Integer
        Dim lnRiderIndent As Integer, lnRiderLine As Integer, lnLineSpacing As Integer

        Dim lbNewDataPageNeeded As Boolean = True

        ' These sizes remain only where the competition type or paper type is not matched below.
        lnTextFontL = 20
        lnTextFontM = 16
        lnTextFontS = 12

        ' The three XFont objects are built here from the 20/16/12 sizes. For pairs and teams the
        ' per-type font values set below change only the spacing arithmetic that adds lnTextFontL
        ' and lnTextFontS, not the fonts actually drawn; individual riders rebuild the fonts.
        laPdfDoc = New PdfSharp.Pdf.PdfDocument
        laFont = New PdfSharp.Drawing.XFont(spPaperFontName, lnTextFontL, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
        laFontM = New PdfSharp.Drawing.XFont(spPaperFontName, lnTextFontM, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
        laFontS = New PdfSharp.Drawing.XFont(spPaperFontName, lnTextFontS, PdfSharp.Drawing.XFontStyleEx.BoldItalic)

        'Adjust all settable params depending on comp type and paper type
        '==================================================================================
        Select Case Comp.Type
            ' For individual entries on A4, one entry is 12 + (14 + 7) + (12 + 7) = 52 points
            ' tall, so a full page of 14 uses 728 points below the text field start. On Letter it
            ' is 8 + 18 + 15 = 41 points, or 574 per page.
            Case "Ind"
                lcPartisipantsType = "Riders"

                lnCurrPage = 0
                ' The value 999 forces a page to be added for the first entry. After that the
                ' counter counts entries on the current page.
                lnCurrLine = 999

                ' Only A4 and Letter set the spacing. Any other paper type keeps line height and
                ' spacing at 0 and the 20/16/12 sizes, so rows are then separated by the font size
                ' alone.
                Select Case GP_PaperType
                    Case "A4"
                        lnTextFontL = 14
                        lnTextFontM = 12
                        lnTextFontS = 12
                        lnLineHeight = 12
                        lnLineSpacing = 7
                        lnRiderIndent = 0
                    Case "Letter"
                        lnTextFontL = 14
                        lnTextFontM = 12
                        lnTextFontS = 11
                        lnLineHeight = 8
                        lnLineSpacing = 4
                        lnRiderIndent = 0
                End Select
                ' Only this branch rebuilds the fonts, so here the drawn sizes match the sizes
                ' used in the spacing arithmetic.
                laFont = New PdfSharp.Drawing.XFont(spPaperFontName, lnTextFontL, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
                laFontM = New PdfSharp.Drawing.XFont(spPaperFontName, lnTextFontM, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
                laFontS = New PdfSharp.Drawing.XFont(spPaperFontName, lnTextFontS, PdfSharp.Drawing.XFontStyleEx.BoldItalic)

                For lnTPI = 1 To Comp.TotNumTPIs
                    ' A page takes 14 entries, so the 15th entry starts page 2.
                    If lnCurrLine >= 14 Then
                        laPage = laPdfDoc.AddPage

                        DefinePaper2(laPage, "Portrait", lnPageWidth, lnPageHeight, lnTextFieldXPos, lnTextFieldYPos)

                        ' lnTextYPos is an Integer, so the Single start position is rounded here
                        ' and all later Y arithmetic works in whole points.
                        lnTextYPos = lnTextFieldYPos

                        lnCurrLine = 0
                        lnCurrPage = lnCurrPage + 1
                        ReDim Preserve laGraphics(lnCurrPage)
                        laGraphics(lnCurrPage) = PdfSharp.Drawing.XGraphics.FromPdfPage(laPage)
                    End If

                    ' Each entry starts lnLineHeight below the last row of the previous entry, or
                    ' below the text field start on a new page.
                    lnTextYPos = lnTextYPos + lnLineHeight
                    lnTextXPos = spPaperMargin

                    laGraphics(lnCurrPage).DrawString(ValPrtTxt(Comp.UnitName(Comp.UnitIdFromIndex(lnTPI, 1))),
                                                      laFont,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)
                    'Add the Horse color
                    lnTextXPos = lnTextXPos + FindPrintLineXSize(Comp.UnitName(Comp.UnitIdFromIndex(lnTPI, 1)), laFont).Width + 30
                    ' The colour follows the name at the name's measured width plus a 30-point
                    ' gap. The width is measured on the name as stored, not on the ValPrtTxt
                    ' output that is drawn.
                    laGraphics(lnCurrPage).DrawString("(" & Comp.RidingColor(Comp.UnitIdFromIndex(lnTPI, 1)) & ")",
                                                      laFont,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)
                    ' The title row advances by the large font's point size plus spacing, not by a
                    ' measured text height.
                    lnTextYPos = lnTextYPos + lnTextFontL + lnLineSpacing


                    ' Start the personel listing
                    lnTextXPos = spPaperMargin

                    lnRiderIndent = 30
                    lnInfoBoxXSize = 100
                    ' The pony column starts 100 points in from the margin, and the phone column
                    ' starts 200 points left of the page's right edge, whatever the length of the
                    ' pony name.
                    lnInfoFieldXPos = lnPageWidth - 200

                    'Rider 1
                    lnTextXPos = lnTextXPos + lnInfoBoxXSize
                    ' Only member 1 is printed for an individual entry: its pony and phone share
                    ' one row, and no rider name is drawn.
                    laGraphics(lnCurrPage).DrawString(ValPrtTxt(Comp.PonyName(Comp.UnitIdFromIndex(lnTPI, 1), 1)),
                                                      laFontS,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)

                    lnTextXPos = lnInfoFieldXPos
                    laGraphics(lnCurrPage).DrawString(ValPrtTxt(Comp.RiderPhone(Comp.UnitIdFromIndex(lnTPI, 1), 1)),
                                                      laFontS,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)

                    'Next line
                    lnTextYPos = lnTextYPos + lnTextFontS + lnLineSpacing
                    ' lnCurrLine counts entries, not text rows, so a page holds 14 entries
                    ' whatever their height.
                    lnCurrLine = lnCurrLine + 1

                Next

            ' For pairs on A4, the pitch is 15 + (18 + 3) + 2 × (12 + 3) = 66 points per pair, or
            ' 660 for the 10 on a page. On Letter it is 10 + 19 + 30 = 59 points, or 590 per page.
            Case "Pair"
                lcPartisipantsType = "Pairs"

                lnCurrPage = 0
                lnCurrLine = 999

                Select Case GP_PaperType
                    Case "A4"
                        lnTextFontL = 18
                        lnTextFontM = 14
                        lnTextFontS = 12
                        lnLineHeight = 15
                        lnLineSpacing = 3
                        lnRiderIndent = 2
                    Case "Letter"
                        lnTextFontL = 16
                        lnTextFontM = 14
                        lnTextFontS = 12
                        lnLineHeight = 10
                        lnLineSpacing = 3
                        lnRiderIndent = 2
                End Select

                For lnTPI = 1 To Comp.TotNumTPIs
                    ' A page holds 10 pairs, so the 11th pair starts a new page.
                    If lnCurrLine >= 10 Then
                        laPage = laPdfDoc.AddPage

                        DefinePaper2(laPage, "Portrait", lnPageWidth, lnPageHeight, lnTextFieldXPos, lnTextFieldYPos)

                        lnTextYPos = lnTextFieldYPos

                        lnCurrLine = 0
                        lnCurrPage = lnCurrPage + 1
                        ReDim Preserve laGraphics(lnCurrPage)
                        laGraphics(lnCurrPage) = PdfSharp.Drawing.XGraphics.FromPdfPage(laPage)
                    End If

                    lnTextYPos = lnTextYPos + lnLineHeight
                    lnTextXPos = spPaperMargin

                    laGraphics(lnCurrPage).DrawString(ValPrtTxt(Comp.UnitName(Comp.UnitIdFromIndex(lnTPI, 1))),
                                                      laFont,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)
                    'Add the Horse color
                    lnTextXPos = lnTextXPos + FindPrintLineXSize(Comp.UnitName(Comp.UnitIdFromIndex(lnTPI, 1)), laFont).Width + 30
                    laGraphics(lnCurrPage).DrawString("(" & Comp.RidingColor(Comp.UnitIdFromIndex(lnTPI, 1)) & ")",
                                                      laFont,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)
                    lnTextYPos = lnTextYPos + lnTextFontL + lnLineSpacing


                    ' Start the personel listing
                    lnTextXPos = spPaperMargin

                    lnRiderIndent = 30
                    ' Member rows use three columns: the rider name at the margin plus the indent,
                    ' the pony 170 points further right, and the phone 170 points left of the
                    ' page's right edge.
                    lnInfoBoxXSize = 170
                    lnInfoFieldXPos = lnPageWidth - 170

                    'Rider 1
                    lnTextXPos = spPaperMargin + lnRiderIndent
                    ' Members 1 and 2 of the unit each get a row with the same three columns, one
                    ' row below the other.
                    laGraphics(lnCurrPage).DrawString(ValPrtTxt(Comp.RiderName(Comp.UnitIdFromIndex(lnTPI, 1), 1)),
                                                      laFontS,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)

                    lnTextXPos = lnTextXPos + lnInfoBoxXSize
                    laGraphics(lnCurrPage).DrawString(ValPrtTxt(Comp.PonyName(Comp.UnitIdFromIndex(lnTPI, 1), 1)),
                                                      laFontS,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)

                    lnTextXPos = lnInfoFieldXPos
                    laGraphics(lnCurrPage).DrawString(ValPrtTxt(Comp.RiderPhone(Comp.UnitIdFromIndex(lnTPI, 1), 1)),
                                                      laFontS,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)

                    'Next line
                    lnTextYPos = lnTextYPos + lnTextFontS + lnLineSpacing


                    'Rider 2
                    lnTextXPos = spPaperMargin + lnRiderIndent
                    laGraphics(lnCurrPage).DrawString(ValPrtTxt(Comp.RiderName(Comp.UnitIdFromIndex(lnTPI, 1), 2)),
                                                      laFontS,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)

                    lnTextXPos = lnTextXPos + lnInfoBoxXSize
                    laGraphics(lnCurrPage).DrawString(ValPrtTxt(Comp.PonyName(Comp.UnitIdFromIndex(lnTPI, 1), 2)),
                                                      laFontS,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)

                    lnTextXPos = lnInfoFieldXPos
                    laGraphics(lnCurrPage).DrawString(ValPrtTxt(Comp.RiderPhone(Comp.UnitIdFromIndex(lnTPI, 1), 2)),
                                                      laFontS,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)

                    'Next line
                    lnTextYPos = lnTextYPos + lnTextFontS + lnLineSpacing
                    ' The counter goes up once per pair, even though a pair uses three text rows.
                    lnCurrLine = lnCurrLine + 1

                Next


            ' For teams on A4, the pitch is 15 + (20 + 4) + 6 × (12 + 4) = 135 points per team, or
            ' 675 for the 5 on a page. On Letter it is 10 + 19 + 6 × 15 = 119 points, or 595 per
            ' page.
            Case "Team"
                lcPartisipantsType = "Teams"

                lnCurrPage = 0
                lnCurrLine = 999

                Select Case GP_PaperType
                    Case "A4"
                        lnTextFontL = 20
                        lnTextFontM = 16
                        lnTextFontS = 12
                        lnLineHeight = 15
                        lnLineSpacing = 4
                        lnRiderIndent = 3
                    Case "Letter"
                        lnTextFontL = 16
                        lnTextFontM = 14
                        lnTextFontS = 12
                        lnLineHeight = 10
                        lnLineSpacing = 3
                        lnRiderIndent = 2
                End Select

                For lnTPI = 1 To Comp.TotNumTPIs
                    ' A page holds five teams, so the sixth team starts a new page.
                    If lnCurrLine >= 5 Then
                        laPage = laPdfDoc.AddPage

                        DefinePaper2(laPage, "Portrait", lnPageWidth, lnPageHeight, lnTextFieldXPos, lnTextFieldYPos)

                        lnTextYPos = lnTextFieldYPos

                        lnCurrLine = 0
                        lnCurrPage = lnCurrPage + 1
                        ReDim Preserve laGraphics(lnCurrPage)
                        laGraphics(lnCurrPage) = PdfSharp.Drawing.XGraphics.FromPdfPage(laPage)
                    End If

                    lnTextYPos = lnTextYPos + lnLineHeight
                    lnTextXPos = spPaperMargin

                    laGraphics(lnCurrPage).DrawString(ValPrtTxt(Comp.UnitName(Comp.UnitIdFromIndex(lnTPI, 1))),
                                                      laFont,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)
                    'Add the Horse color
                    lnTextXPos = lnTextXPos + FindPrintLineXSize(Comp.UnitName(Comp.UnitIdFromIndex(lnTPI, 1)), laFont).Width + 30
                    laGraphics(lnCurrPage).DrawString("(" & Comp.RidingColor(Comp.UnitIdFromIndex(lnTPI, 1)) & ")",
                                                      laFont,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)
                    lnTextYPos = lnTextYPos + lnTextFontL + lnLineSpacing


                    ' Start the personel listing
                    lnTextXPos = spPaperMargin

                    'For the team, we add a first line with the Trainers name 
                    '-----------------------------------------------------
                    laGraphics(lnCurrPage).DrawString("Trainer:",
                                                      laFontS,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)
                    ' "Riders:" is drawn one small-font size lower than "Trainer:".
                    lnTextYPos = lnTextYPos + lnTextFontS
                    'Riders follows
                    '-----------------------------------------------------
                    laGraphics(lnCurrPage).DrawString("Riders:",
                                                      laFontS,
                                                      PdfSharp.Drawing.XBrushes.Black,
                                                      lnTextXPos,
                                                      lnTextYPos,
                                                      PdfSharp.Drawing.XStringFormats.TopLeft)
                    ' Stepping back up makes the member loop start on the same row as "Trainer:".
                    ' Member row 1 therefore lines up with that label, and rows 2 onward run
                    ' beside and below "Riders:".
                    lnTextYPos = lnTextYPos - lnTextFontS
                    'Add the members
                    '-----------------------------------------------------

                    lnRiderIndent = 60
                    lnInfoBoxXSize = 170
                    lnInfoFieldXPos = lnPageWidth - 170

                    ' Six member rows are drawn for every team, each taking lnTextFontS +
                    ' lnLineSpacing (16 points on A4). Every team block therefore has the same
                    ' height, and that fixed height is what makes five teams fit on a page.
                    For lnRiderLine = 1 To 6
                        lnTextXPos = spPaperMargin + lnRiderIndent
                        laGraphics(lnCurrPage).DrawString(ValPrtTxt(Comp.RiderName(Comp.UnitIdFromIndex(lnTPI, 1), lnRiderLine)),
                                                          laFontS,
                                                          PdfSharp.Drawing.XBrushes.Black,
                                                          lnTextXPos,
                                                          lnTextYPos,
                                                          PdfSharp.Drawing.XStringFormats.TopLeft)

                        lnTextXPos = lnTextXPos + lnInfoBoxXSize
                        ' Row 1, the row level with "Trainer:", gets no pony column; rows 2 to 6
                        ' do.
                        If lnRiderLine <> 1 Then
                            laGraphics(lnCurrPage).DrawString(ValPrtTxt(Comp.PonyName(Comp.UnitIdFromIndex(lnTPI, 1), lnRiderLine)),
                                                           laFontS,
                                                           PdfSharp.Drawing.XBrushes.Black,
                                                           lnTextXPos,
                                                           lnTextYPos,
                                                           PdfSharp.Drawing.XStringFormats.TopLeft)
                        End If

                        lnTextXPos = lnInfoFieldXPos
                        laGraphics(lnCurrPage).DrawString(ValPrtTxt(Comp.RiderPhone(Comp.UnitIdFromIndex(lnTPI, 1), lnRiderLine)),
                                                          laFontS,
                                                          PdfSharp.Drawing.XBrushes.Black,
                                                          lnTextXPos,
                                                          lnTextYPos,
                                                          PdfSharp.Drawing.XStringFormats.TopLeft)

                        'Next line
                        lnTextYPos = lnTextYPos + lnTextFontS + lnLineSpacing
                    Next

                    ' The counter goes up once per team, not once per member row.
                    lnCurrLine = lnCurrLine + 1
                Next

        End Select

        ' If Comp.Type is unmatched or there are no participants, lnCurrPage stays 0 and the
        ' header/footer loop is skipped.
        lnTotNumPages = lnCurrPage

        For lnCurrPage = 1 To lnTotNumPages
            ' The type's plural (Riders, Pairs or Teams) is used both as header text and, below,
            ' as the file name, so each competition type saves under its own name.
            WritePaperHeader5(laGraphics(lnCurrPage), lcPartisipantsType, True, True)
            WritePaperFooter2(laGraphics(lnCurrPage), lnCurrPage, lnTotNumPages, lnPageWidth, lnPageHeight)
        Next

        'Now save it all:
        Try
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            ' As in the short list, spFullPrintFolderName must end with a path separator, because
            ' the path is built by plain concatenation.
            spFullPrintName = spFullPrintFolderName & lcPartisipantsType & ".pdf"
            laPdfDoc.Save(spFullPrintName)
            ' We need to dump the logos, since otherwise it will use the first file as "permanent" file...
            DumpLogosToFile(lcPartisipantsType)
            MsgBox("The " & lcPartisipantsType & " has been printed to " & spFullPrintName)
        Catch ex As Exception
            ' A failure while saving or dumping logos is only reported here; the auto-test dump
            ' below still runs.
            MsgBox(ex.Message)
        End Try

        ' Dump participants ID's at save time - for automatic test
        If tpAutoTest Then
            ' In auto-test mode the unit names are also written to 03TPI_Info.txt in the print
            ' folder, one per line after a fixed caption, as a plain-text record of the list
            ' order.
            Dim laTextFile As System.IO.StreamWriter

            Try
                ' A folder creation failure is only reported. The CreateText call below still runs
                ' outside any Try, so an exception there leaves the method.
                System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' File.CreateText overwrites an existing file of this name, so each run replaces the
            ' previous snapshot.
            laTextFile = System.IO.File.CreateText(spFullPrintFolderName & "03TPI_Info.txt")

            laTextFile.WriteLine("This file containes a snapshot of the current partisipant list.")
            For lnTPI = 1 To Comp.TotNumTPIs
                ' All three competition types write the same unit name; any other Comp.Type writes
                ' nothing after the caption.
                Select Case Comp.Type

                    Case "Ind"
                        laTextFile.WriteLine(Comp.UnitName(Comp.UnitIdFromIndex(lnTPI, 1)))

                    Case "Pair"
                        laTextFile.WriteLine(Comp.UnitName(Comp.UnitIdFromIndex(lnTPI, 1)))

                    Case "Team"
                        laTextFile.WriteLine(Comp.UnitName(Comp.UnitIdFromIndex(lnTPI, 1)))

                End Select
            Next

            ' Close flushes the buffered lines to the file and releases it. The writer is not
            ' closed if a WriteLine call throws first.
            laTextFile.Close()
        End If

    End Sub

#End Region

End Class
