' Builds two PDF contact lists from the competition data in M3b.Comp: a per-unit list of riders,
' ponies and phones (PrintPDFLongOld) and a guardian list (btn_PrtParents_Click). Both open pages
' on demand through M4.DefinePaper2 and keep one XGraphics per page in a 1-based array. They draw
' each unit's block, and only after the last page exists do they stamp headers and "page n of
' total" footers. This order is needed because the total page count is known only at the end. Both
' then create the print folder, save folder & name & ".pdf", and report the result with MsgBox.
' The competition type ("Ind", "Pair", "Team") sets how many member rows each unit gets: 1, 2 or
' 5.
Partial Public Class frm_TPI
    Inherits Form

    ''' <summary>
    ''' Paginates by counting units, not text lines: lmLineHeight counts units drawn on the current
    ''' page. The limit is 14 units per page for "Ind", 10 for "Pair" and 5 for "Team". Each unit
    ''' block is a header line (unit name plus riding colour) followed by its member rows.
    ''' </summary>
    Private Sub PrintPDFLongOld()
        Dim lmPrintCounter, lmPairCtr, lmPrintablePageHeight, lmPrintablePageWidth As Integer
        Dim lmCurrentVerticalPosition As Integer
        Dim lmXfontHdr20, lmXfontHdr16, lmXfontHdr12 As PdfSharp.Drawing.XFont
        Dim lmGraphics() As PdfSharp.Drawing.XGraphics
        Dim lmCurrentPage As PdfSharp.Pdf.PdfPage
        Dim lmCurrentPageNr, lmTotPagePrintTime, lmCurPrntCtr, lmTotalPrntCtr As Integer
        Dim lmDoc As PdfSharp.Pdf.PdfDocument
        Dim lmCurrentLineXPosition, lmColumn1Offset, lmColumn2Offset As Integer
        Dim lmPrintName As String
        Dim lmHdrFontSize, lmSubHdrFontSize, lmTextFontSize As Integer
        Dim lmLineHeight, lmHorizontalPrintBoxSize, lmLineSpacing As Integer
        Dim lmTpiNameOffset, lmNameFieldOffset As Integer
        Dim lmUnitIdentity As Integer
        Dim lmTotalUnitsToPrint As Integer
        Dim lmPrntHdr As Boolean
        Dim lmTestStreamWriter As System.IO.StreamWriter

        lmPrntHdr = True
        lmLineHeight = 0

        ' The three fonts below are built from these starting sizes (20, 16 and 12 points). The
        ' per-paper sizes assigned later in the Select Case feed only the vertical spacing
        ' arithmetic, not the fonts themselves.
        lmHdrFontSize = 20
        lmSubHdrFontSize = 16
        lmTextFontSize = 12

        lmDoc = New PdfSharp.Pdf.PdfDocument
        lmXfontHdr20 = New PdfSharp.Drawing.XFont(M12.spPaperFontName, lmHdrFontSize, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
        lmXfontHdr16 = New PdfSharp.Drawing.XFont(M12.spPaperFontName, lmSubHdrFontSize, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
        lmXfontHdr12 = New PdfSharp.Drawing.XFont(M12.spPaperFontName, lmTextFontSize, PdfSharp.Drawing.XFontStyleEx.BoldItalic)

        ' Only "Ind", "Pair" and "Team" draw anything. For any other type no page is opened,
        ' lmCurrentPageNr stays 0, and the header/footer loop below does not run.
        Select Case M3b.Comp.Type
            Case "Ind"
                lmPrintName = "Riders"
                lmCurrentPageNr = 0
                ' Starting the unit count at 999 makes the page-break test true on the first unit,
                ' so the first page is always opened before anything is drawn.
                lmLineHeight = 999
                ' For a paper type other than "A4" or "Letter", the spacing values keep their
                ' defaults: lmLineSpacing, lmHorizontalPrintBoxSize and lmTpiNameOffset stay 0,
                ' and the sizes stay 20/16/12.
                Select Case M12.GP_PaperType
                    Case "A4"
                        lmHdrFontSize = 14
                        lmSubHdrFontSize = 12
                        lmTextFontSize = 12
                        lmLineSpacing = 12
                        lmHorizontalPrintBoxSize = 7
                        lmTpiNameOffset = 0
                    Case "Letter"
                        lmHdrFontSize = 14
                        lmSubHdrFontSize = 12
                        lmTextFontSize = 11
                        lmLineSpacing = 8
                        lmHorizontalPrintBoxSize = 4
                        lmTpiNameOffset = 0
                    Case Else
                End Select
                ' Walks units by position 1..TotNumTPIs. UnitIdFromIndex(position, 1) turns each
                ' position into the unit id used by every lookup below.
                For lmCurPrntCtr = 1 To M3b.Comp.TotNumTPIs()
                    ' Opens a new page once 14 units have been drawn. Example: with 30 units,
                    ' pages open before units 1, 15 and 29, giving 3 pages.
                    If lmLineHeight >= 14 Then
                        lmCurrentPage = lmDoc.AddPage
                        ' The code relies on this call to return the printable width and height,
                        ' the top y of the page body (lmTotPagePrintTime, used as the starting
                        ' vertical position) and a bottom limit (lmTotalPrntCtr).
                        M4.DefinePaper2(lmCurrentPage, "Portrait", lmPrintablePageWidth, lmPrintablePageHeight, lmTotPagePrintTime, lmTotalPrntCtr)
                        lmCurrentVerticalPosition = lmTotPagePrintTime
                        lmLineHeight = 0
                        lmCurrentPageNr = lmCurrentPageNr + 1
                        ' Grows the array so that index lmCurrentPageNr holds this page's
                        ' graphics; index 0 is never used. Every page's XGraphics stays open so
                        ' the header and footer can be drawn on it after all content is placed.
                        ReDim Preserve lmGraphics(lmCurrentPageNr)
                        lmGraphics(lmCurrentPageNr) = PdfSharp.Drawing.XGraphics.FromPdfPage(lmCurrentPage)
                    End If
                    ' A unit block's height is lmLineSpacing + lmHdrFontSize +
                    ' lmHorizontalPrintBoxSize + lmTextFontSize + lmTpiNameOffset. For A4 that is
                    ' 12+14+7+12+0 = 45 points, so 14 units take 630 points below the page top.
                    lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmLineSpacing
                    lmCurrentLineXPosition = M12.spPaperMargin
                    lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.UnitName(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1))), lmXfontHdr20, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                    ' Places the riding colour right after the unit name: x = margin + the name's
                    ' measured width in the 20-point font + a 30-point gap. This way the colour
                    ' never overlaps a long name.
                    lmCurrentLineXPosition = lmCurrentLineXPosition + CInt(M4.FindPrintLineXSize(M3b.Comp.UnitName(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1)), lmXfontHdr20).Width) + 30
                    lmGraphics(lmCurrentPageNr).DrawString("(" & M3b.Comp.RidingColor(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1)) & ")", lmXfontHdr16, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                    lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmHdrFontSize + lmHorizontalPrintBoxSize
                    lmCurrentLineXPosition = M12.spPaperMargin
                    lmColumn1Offset = 30
                    lmColumn2Offset = 100
                    ' The phone column sits at a fixed x, 200 points short of the printable width.
                    ' The pony name goes 100 points in from the margin.
                    lmNameFieldOffset = lmPrintablePageWidth - 200
                    lmCurrentLineXPosition = lmCurrentLineXPosition + lmColumn2Offset
                    lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.PonyName(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1), 1)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                    lmCurrentLineXPosition = lmNameFieldOffset
                    lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.RiderPhone(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1), 1)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                    lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmTextFontSize + lmTpiNameOffset
                    lmLineHeight = lmLineHeight + 1  ' just count lines. If exceed line count, skip to next page
                Next


            ' Pair layout: 10 units per page, each with two member rows.
            Case "Pair"
                lmPrintName = "Pairs"
                lmCurrentPageNr = 0
                lmLineHeight = 999
                Select Case M12.GP_PaperType
                    Case "A4"
                        lmHdrFontSize = 18
                        lmSubHdrFontSize = 14
                        lmTextFontSize = 12
                        lmLineSpacing = 15
                        lmHorizontalPrintBoxSize = 3
                        lmTpiNameOffset = 2
                    Case "Letter"
                        lmHdrFontSize = 16
                        lmSubHdrFontSize = 14
                        lmTextFontSize = 12
                        lmLineSpacing = 10
                        lmHorizontalPrintBoxSize = 3
                        lmTpiNameOffset = 2
                    Case Else
                End Select
                For lmCurPrntCtr = 1 To M3b.Comp.TotNumTPIs()
                    ' Opens a new page after 10 units. On A4 each unit takes 15 + 18 + 3 + 2 × (12
                    ' + 2) = 64 points, so a full page uses 640 points.
                    If lmLineHeight >= 10 Then
                        lmCurrentPage = lmDoc.AddPage
                        M4.DefinePaper2(lmCurrentPage, "Portrait", lmPrintablePageWidth, lmPrintablePageHeight, lmTotPagePrintTime, lmTotalPrntCtr)
                        lmCurrentVerticalPosition = lmTotPagePrintTime
                        lmLineHeight = 0
                        lmCurrentPageNr = lmCurrentPageNr + 1
                        ReDim Preserve lmGraphics(lmCurrentPageNr)
                        lmGraphics(lmCurrentPageNr) = PdfSharp.Drawing.XGraphics.FromPdfPage(lmCurrentPage)
                    End If
                    lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmLineSpacing
                    lmCurrentLineXPosition = M12.spPaperMargin
                    lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.UnitName(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1))), lmXfontHdr20, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                    lmCurrentLineXPosition = lmCurrentLineXPosition + CInt(M4.FindPrintLineXSize(M3b.Comp.UnitName(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1)), lmXfontHdr20).Width) + 30
                    lmGraphics(lmCurrentPageNr).DrawString("(" & M3b.Comp.RidingColor(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1)) & ")", lmXfontHdr16, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                    lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmHdrFontSize + lmHorizontalPrintBoxSize
                    lmCurrentLineXPosition = M12.spPaperMargin
                    lmColumn1Offset = 30
                    lmColumn2Offset = 170
                    lmNameFieldOffset = lmPrintablePageWidth - 170
                    ' One row per pair member: the rider name is at margin + 30, the pony name 170
                    ' points further right, and the phone at a fixed x 170 short of the printable
                    ' width. Each row moves down by lmTextFontSize + lmTpiNameOffset.
                    For lmPairCtr = 1 To 2
                        lmCurrentLineXPosition = M12.spPaperMargin + lmColumn1Offset     ' First column for names
                        lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.RiderName(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1), lmPairCtr)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                        lmCurrentLineXPosition = lmCurrentLineXPosition + lmColumn2Offset
                        lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.PonyName(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1), lmPairCtr)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                        lmCurrentLineXPosition = lmNameFieldOffset
                        lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.RiderPhone(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1), lmPairCtr)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                        lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmTextFontSize + lmTpiNameOffset
                    Next
                    ' The count rises once per unit, not once per member row, so the per-page
                    ' limit is in units.
                    lmLineHeight = lmLineHeight + 1  ' just count lines. If exceed line count, skip to next page
                Next

            ' Team layout: 5 units per page, each with a trainer row and five rider rows.
            Case "Team"
                lmPrintName = "Teams"
                lmCurrentPageNr = 0
                lmLineHeight = 999
                Select Case M12.GP_PaperType
                    Case "A4"
                        lmHdrFontSize = 20
                        lmSubHdrFontSize = 16
                        lmTextFontSize = 12
                        lmLineSpacing = 15
                        lmHorizontalPrintBoxSize = 4
                        lmTpiNameOffset = 3
                    Case "Letter"
                        lmHdrFontSize = 16
                        lmSubHdrFontSize = 14
                        lmTextFontSize = 12
                        lmLineSpacing = 10
                        lmHorizontalPrintBoxSize = 3
                        lmTpiNameOffset = 2
                    Case Else
                End Select
                For lmCurPrntCtr = 1 To M3b.Comp.TotNumTPIs()
                    ' Opens a new page after 5 units. On A4 a team block is 15 + 20 + 4, then the
                    ' trainer row of 12 + 3, then 5 × (12 + 3), which totals 129 points.
                    If lmLineHeight >= 5 Then
                        lmCurrentPage = lmDoc.AddPage
                        M4.DefinePaper2(lmCurrentPage, "Portrait", lmPrintablePageWidth, lmPrintablePageHeight, lmTotPagePrintTime, lmTotalPrntCtr)
                        lmCurrentVerticalPosition = lmTotPagePrintTime
                        lmLineHeight = 0
                        lmCurrentPageNr = lmCurrentPageNr + 1
                        ReDim Preserve lmGraphics(lmCurrentPageNr)
                        lmGraphics(lmCurrentPageNr) = PdfSharp.Drawing.XGraphics.FromPdfPage(lmCurrentPage)
                    End If
                    lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmLineSpacing
                    lmCurrentLineXPosition = M12.spPaperMargin
                    lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.UnitName(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1))), lmXfontHdr20, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                    lmCurrentLineXPosition = lmCurrentLineXPosition + CInt(M4.FindPrintLineXSize(M3b.Comp.UnitName(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1)), lmXfontHdr20).Width) + 30
                    lmGraphics(lmCurrentPageNr).DrawString("(" & M3b.Comp.RidingColor(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1)) & ")", lmXfontHdr16, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                    lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmHdrFontSize + lmHorizontalPrintBoxSize
                    lmCurrentLineXPosition = M12.spPaperMargin
                    ' The "Trainer:" and "Riders:" labels are stacked at the margin, one text line
                    ' apart. The trainer and rider names are drawn 60 points further right.
                    lmGraphics(lmCurrentPageNr).DrawString("Trainer:", lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                    lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmTextFontSize
                    lmGraphics(lmCurrentPageNr).DrawString("Riders:", lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                    ' Steps back up one text line after drawing "Riders:", so the trainer name and
                    ' phone line up with the "Trainer:" label.
                    lmCurrentVerticalPosition = lmCurrentVerticalPosition - lmTextFontSize
                    lmColumn1Offset = 60
                    lmColumn2Offset = 170
                    lmNameFieldOffset = lmPrintablePageWidth - 170
                    lmCurrentLineXPosition = M12.spPaperMargin + lmColumn1Offset      ' First column for names
                    lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.TrainerName(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1))), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                    lmCurrentLineXPosition = lmNameFieldOffset
                    lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.TrainerPhone(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1))), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)


                    ' This advance puts the first rider row next to the "Riders:" label. On A4 the
                    ' label sits 12 points below the trainer row and the first rider 15 points
                    ' below it.
                    lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmTextFontSize + lmTpiNameOffset
                    ' All five member slots are drawn for every team, whatever each lookup returns
                    ' for that slot.
                    For lmPairCtr = 1 To 5
                        lmCurrentLineXPosition = M12.spPaperMargin + lmColumn1Offset      ' First column for names
                        lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.RiderName(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1), lmPairCtr)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                        lmCurrentLineXPosition = lmCurrentLineXPosition + lmColumn2Offset
                        lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.PonyName(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1), lmPairCtr)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                        lmCurrentLineXPosition = lmNameFieldOffset
                        lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.RiderPhone(M3b.Comp.UnitIdFromIndex(lmCurPrntCtr, 1), lmPairCtr)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmCurrentLineXPosition, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)

                        lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmTextFontSize + lmTpiNameOffset
                    Next
                    lmLineHeight = lmLineHeight + 1  ' just count lines. If exceed line count, skip to next page
                Next

        End Select

        ' lmTotalUnitsToPrint holds the page count here. The footer needs that total, which is why
        ' headers and footers are drawn only after every page has been created.
        lmTotalUnitsToPrint = lmCurrentPageNr
        For lmPrintCounter = 1 To lmTotalUnitsToPrint
            M4.WritePaperHeader5(lmGraphics(lmPrintCounter), lmPrintName, True, True)
            M4.WritePaperFooter2(lmGraphics(lmPrintCounter), lmPrintCounter, lmTotalUnitsToPrint, lmPrintablePageWidth, lmPrintablePageHeight)
        Next

        ' CreateDirectory does nothing if the folder already exists. The file name is joined to
        ' spFullPrintFolderName without a separator, so that value must already end with one. Any
        ' exception while saving or dumping logos is only shown in a MsgBox, and the method
        ' carries on.
        Try
            System.IO.Directory.CreateDirectory(M12.spFullPrintFolderName)

            ' The saved path is kept in M12.spFullPrintName, so other code can read where the last
            ' print went.
            M12.spFullPrintName = M12.spFullPrintFolderName & lmPrintName & ".pdf"
            lmDoc.Save(M12.spFullPrintName)
            M4.DumpLogosToFile(lmPrintName)
            MsgBox("The " & lmPrintName & " has been printed to " & M12.spFullPrintName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' In auto-test mode, writes one unit name per line to 03TPI_Info.txt in the print folder,
        ' after a fixed first line. File.CreateText overwrites any earlier snapshot. All three
        ' type branches write the same value.
        If M12.tpAutoTest Then
            Try
                System.IO.Directory.CreateDirectory(M12.spFullPrintFolderName)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            ' This file creation sits outside any Try, so a failure here propagates out of the
            ' method.
            lmTestStreamWriter = System.IO.File.CreateText(M12.spFullPrintFolderName & "03TPI_Info.txt")
            lmTestStreamWriter.WriteLine("This file containes a snapshot of the current partisipant list.")
            For lmUnitIdentity = 1 To M3b.Comp.TotNumTPIs()
                Select Case M3b.Comp.Type
                    Case "Ind"
                        lmTestStreamWriter.WriteLine(M3b.Comp.UnitName(M3b.Comp.UnitIdFromIndex(lmUnitIdentity, 1)))
                    Case "Pair"
                        lmTestStreamWriter.WriteLine(M3b.Comp.UnitName(M3b.Comp.UnitIdFromIndex(lmUnitIdentity, 1)))
                    Case "Team"
                        lmTestStreamWriter.WriteLine(M3b.Comp.UnitName(M3b.Comp.UnitIdFromIndex(lmUnitIdentity, 1)))
                End Select
            Next
            lmTestStreamWriter.Close()

        End If
    End Sub

    ''' <summary>
    ''' Builds the guardian list. It first measures every unit name in both fonts on a scratch page
    ''' to get the tallest header and row heights. Each unit block then has a predictable height,
    ''' and a new page opens when the next block would pass the bottom limit from DefinePaper2.
    ''' </summary>
    Private Sub btn_PrtParents_Click(sender As System.Object, e As System.EventArgs) Handles btn_PrtParents.Click
        Dim lmXWidthPdfPage, lmXheightPdfPage, lmPairCtr As Integer

        Dim lmXfontHdr16, lmXfontHdr12 As PdfSharp.Drawing.XFont
        Dim lmGraphics() As PdfSharp.Drawing.XGraphics
        Dim lmThisIsAPrt, lmPrntHdr As Boolean
        Dim lmCurrentPageNr, lmTotPagePrintTime, lmTotalPrntCtr As Integer
        Dim lmCurrentVerticalPosition As Integer
        Dim lmCurrentPage As PdfSharp.Pdf.PdfPage
        Dim lmDoc As PdfSharp.Pdf.PdfDocument
        Dim lmLineHorzPnSz As Integer
        Dim lmPen As PdfSharp.Drawing.XPen
        Dim lmPrintName As String
        Dim lmPrtNamHeaderArray() As String
        Dim lmPrintTestDoc As PdfSharp.Pdf.PdfDocument
        Dim lmPrintTestPage As PdfSharp.Pdf.PdfPage
        Dim lmPrintTestGraphics As PdfSharp.Drawing.XGraphics
        Dim lmIdx As Integer
        Dim lmPrtNamVertSpcArray() As String
        Dim lmMaxPrtNamVertSpcw16 As Integer
        Dim lmMaxPrtNamVertSpcw12 As Integer
        Dim lmPrtNamVertSpcw16, lmPrtNamVertSpcw12 As Integer
        Dim lmHdrNamVertSpc, lmLastPageNr As Integer
        Dim lmPrtNamVertSpc As Integer
        Dim lmSubHdrFontSize, lmTextFontSize As Integer
        Dim lmTpiNamePrSpcing, lmGuardianPrintBoxSize As Integer

        lmPrintName = "Guardians"
        lmPrntHdr = True
        lmSubHdrFontSize = 16
        lmTextFontSize = 10
        ' The arrays are sized TotNumTPIs and filled from index 1, with index 0 unused. AllUnitIDs
        ' must yield no more than TotNumTPIs ids, or the indexing below goes out of range.
        ReDim lmPrtNamHeaderArray(M3b.Comp.TotNumTPIs)
        lmPrtNamVertSpc = 30
        lmMaxPrtNamVertSpcw16 = 0
        lmTpiNamePrSpcing = 4
        lmMaxPrtNamVertSpcw12 = 0
        lmGuardianPrintBoxSize = 3
        lmThisIsAPrt = True
        lmDoc = New PdfSharp.Pdf.PdfDocument
        lmXfontHdr16 = New PdfSharp.Drawing.XFont(M12.spPaperFontName, lmSubHdrFontSize, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
        ' Despite its name, this font is 10 points, because lmTextFontSize is 10. Its measured
        ' height sets the height of every guardian row.
        lmXfontHdr12 = New PdfSharp.Drawing.XFont(M12.spPaperFontName, lmTextFontSize, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
        lmPen = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColors.Transparent, 1)

        ReDim lmPrtNamVertSpcArray(M3b.Comp.TotNumTPIs)
        lmIdx = 1
        ' The three branches are identical. They store unit names in AllUnitIDs order, and the
        ' drawing loop below walks the same sequence, so lmIdx pairs each stored name with the
        ' right unit.
        Select Case M3b.Comp.Type
            Case "Ind"
                For Each lmUnitId As String In M3b.Comp.AllUnitIDs()
                    lmPrtNamHeaderArray(lmIdx) = M3b.Comp.UnitName(lmUnitId)
                    lmIdx = lmIdx + 1
                Next
            Case "Pair"
                For Each lmUnitId As String In M3b.Comp.AllUnitIDs()
                    lmPrtNamHeaderArray(lmIdx) = M3b.Comp.UnitName(lmUnitId)
                    lmIdx = lmIdx + 1
                Next
            Case "Team"
                For Each lmUnitId As String In M3b.Comp.AllUnitIDs()
                    lmPrtNamHeaderArray(lmIdx) = M3b.Comp.UnitName(lmUnitId)
                    lmIdx = lmIdx + 1
                Next
        End Select

        ' This page exists only to give MeasureString a graphics context; the scratch document is
        ' never saved.
        lmPrintTestDoc = New PdfSharp.Pdf.PdfDocument
        lmPrintTestPage = lmPrintTestDoc.AddPage
        lmPrintTestGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(lmPrintTestPage)
        ' Takes the largest height over all names in each font. Using the maximum gives every
        ' block the same header and row height, which the page-break estimate below depends on.
        For lmIdx = 1 To M3b.Comp.TotNumTPIs
            lmPrtNamVertSpcw16 = CInt(lmPrintTestGraphics.MeasureString(lmPrtNamHeaderArray(lmIdx), lmXfontHdr16, PdfSharp.Drawing.XStringFormats.TopCenter).Height)
            If lmMaxPrtNamVertSpcw16 < lmPrtNamVertSpcw16 Then
                lmMaxPrtNamVertSpcw16 = lmPrtNamVertSpcw16
            End If
            lmPrtNamVertSpcw12 = CInt(lmPrintTestGraphics.MeasureString(lmPrtNamHeaderArray(lmIdx), lmXfontHdr12, PdfSharp.Drawing.XStringFormats.TopCenter).Height)
            If lmMaxPrtNamVertSpcw12 < lmPrtNamVertSpcw12 Then
                lmMaxPrtNamVertSpcw12 = lmPrtNamVertSpcw12
            End If
        Next

        lmCurrentPageNr = 0
        lmLineHorzPnSz = M12.spPaperMargin
        lmIdx = 1

        For Each lmUnitId As String In M3b.Comp.AllUnitIDs()
            ' Projects the bottom of the next block: current y + 30-point gap + tallest header +
            ' 4, plus one (row height + 3) per member. Example: with header 19 and row 12, a pair
            ' block reaches y + 30 + 19 + 4 + 2 × 15 = y + 83.
            lmHdrNamVertSpc = lmCurrentVerticalPosition + lmPrtNamVertSpc + lmMaxPrtNamVertSpcw16 + lmTpiNamePrSpcing
            Select Case M3b.Comp.Type
                Case "Ind"
                    lmHdrNamVertSpc = lmHdrNamVertSpc + lmMaxPrtNamVertSpcw12 + lmGuardianPrintBoxSize
                Case "Pair"
                    lmHdrNamVertSpc = lmHdrNamVertSpc + 2 * (lmMaxPrtNamVertSpcw12 + lmGuardianPrintBoxSize)
                Case "Team"
                    lmHdrNamVertSpc = lmHdrNamVertSpc + 5 * (lmMaxPrtNamVertSpcw12 + lmGuardianPrintBoxSize)
                ' An unknown competition type adds no member rows to the estimate, and the loop
                ' below draws none.
                Case Else
            End Select

            ' A new page opens when the projected bottom passes the limit that DefinePaper2
            ' returned. Before the first page both values are 0, but lmThisIsAPrt is already True,
            ' so the first page opens anyway.
            If lmHdrNamVertSpc > lmTotalPrntCtr Then ' do we need a new page?
                lmThisIsAPrt = True
            End If

            If lmThisIsAPrt Then ' do we need a new page?  
                lmThisIsAPrt = False ' we are printing a new page
                lmCurrentPage = lmDoc.AddPage
                M4.DefinePaper2(lmCurrentPage, "Portrait", lmXWidthPdfPage, lmXheightPdfPage, lmTotPagePrintTime, lmTotalPrntCtr)
                ' Each new page starts drawing at the top y returned for that page.
                lmCurrentVerticalPosition = lmTotPagePrintTime
                lmCurrentPageNr = lmCurrentPageNr + 1
                ReDim Preserve lmGraphics(lmCurrentPageNr)
                lmGraphics(lmCurrentPageNr) = PdfSharp.Drawing.XGraphics.FromPdfPage(lmCurrentPage)
            End If

            lmLineHorzPnSz = M12.spPaperMargin
            lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmPrtNamVertSpc
            lmHdrNamVertSpc = lmCurrentVerticalPosition
            ' The unit name is drawn in the 16-point font after the 30-point gap. Advancing by the
            ' measured maximum plus 4 keeps this in step with the projection above.
            lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(lmPrtNamHeaderArray(lmIdx)), lmXfontHdr16, PdfSharp.Drawing.XBrushes.Black, lmLineHorzPnSz, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)
            lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmMaxPrtNamVertSpcw16 + lmTpiNamePrSpcing

            ' Each guardian row puts the name at the margin, the phone 230 points to the right and
            ' the email 410 points to the right. The row advance uses the same (row height + 3)
            ' term as the projection, so the two must change together.
            Select Case M3b.Comp.Type
                Case "Ind"
                    lmLineHorzPnSz = M12.spPaperMargin
                    lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.GuardianName(lmUnitId, 1)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmLineHorzPnSz, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)
                    lmLineHorzPnSz = lmLineHorzPnSz + 230
                    lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.GuardianPhone(lmUnitId, 1)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmLineHorzPnSz, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)
                    lmLineHorzPnSz = lmLineHorzPnSz + 180
                    lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.GuardianEmail(lmUnitId, 1)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmLineHorzPnSz, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)
                    lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmMaxPrtNamVertSpcw12 + lmGuardianPrintBoxSize
                Case "Pair"
                    For lmPairCtr = 1 To 2
                        lmLineHorzPnSz = M12.spPaperMargin
                        lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.GuardianName(lmUnitId, lmPairCtr)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmLineHorzPnSz, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)
                        lmLineHorzPnSz = lmLineHorzPnSz + 230
                        lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.GuardianPhone(lmUnitId, lmPairCtr)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmLineHorzPnSz, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)
                        lmLineHorzPnSz = lmLineHorzPnSz + 180
                        lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.GuardianEmail(lmUnitId, lmPairCtr)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmLineHorzPnSz, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)
                        lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmMaxPrtNamVertSpcw12 + lmGuardianPrintBoxSize
                    Next
                Case "Team"
                    For lmPairCtr = 1 To 5
                        lmLineHorzPnSz = M12.spPaperMargin
                        lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.GuardianName(lmUnitId, lmPairCtr)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmLineHorzPnSz, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)
                        lmLineHorzPnSz = lmLineHorzPnSz + 230
                        lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.GuardianPhone(lmUnitId, lmPairCtr)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmLineHorzPnSz, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)
                        lmLineHorzPnSz = lmLineHorzPnSz + 180
                        lmGraphics(lmCurrentPageNr).DrawString(M4.ValPrtTxt(M3b.Comp.GuardianEmail(lmUnitId, lmPairCtr)), lmXfontHdr12, PdfSharp.Drawing.XBrushes.Black, lmLineHorzPnSz, lmCurrentVerticalPosition, PdfSharp.Drawing.XStringFormats.TopLeft)
                        lmCurrentVerticalPosition = lmCurrentVerticalPosition + lmMaxPrtNamVertSpcw12 + lmGuardianPrintBoxSize
                    Next
            End Select
            ' lmIdx advances in step with the For Each, so the next stored header name matches the
            ' next unit id.
            lmIdx = lmIdx + 1
        Next

        ' All pages exist at this point, so each footer can show its page number out of
        ' lmLastPageNr.
        lmLastPageNr = lmCurrentPageNr
        For lmCurrentPageNr = 1 To lmLastPageNr
            M4.WritePaperHeader5(lmGraphics(lmCurrentPageNr), lmPrintName, True, True)
            M4.WritePaperFooter2(lmGraphics(lmCurrentPageNr), lmCurrentPageNr, lmLastPageNr, lmXWidthPdfPage, lmXheightPdfPage)
        Next

        ' Saving follows the same pattern as the rider list: create the folder, build the name as
        ' folder & "Guardians.pdf", save, dump logos, and report any failure in a MsgBox.
        Try
            System.IO.Directory.CreateDirectory(M12.spFullPrintFolderName)
            M12.spFullPrintName = M12.spFullPrintFolderName & lmPrintName & ".pdf"
            lmDoc.Save(M12.spFullPrintName)
            M4.DumpLogosToFile(lmPrintName)
            MsgBox("The " & lmPrintName & " has been printed to " & M12.spFullPrintName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Returns keyboard focus to the button of the TPI currently shown on the form, which is
        ' tracked in lcCurrentlyDisplayedTPI.
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
    End Sub
End Class
