Imports System.IO
Imports System.IO.Directory
Imports System.Data.SqlClient
Imports System.Windows
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

    'True when the last draw print did not save its PDF
    Private DrawPrintFailed As Boolean

    'We actually have two draw reports to print one has the national flag and one does not
    'Need to modify this after build 483 to remove flags.  We are now printing these from Draw-Tables
    '

    ''' <summary>
    ''' Builds the draw PDF with one column per session and the heats stacked down the page. A new
    ''' page starts when the next heat would reach the footer. UserMsg only controls the closing
    ''' message.
    ''' </summary>
    Private Sub PrintDrawNew(ByVal UserMsg As Boolean)

        Dim StartPosn As Integer
        Dim lineIncr As Integer
        Dim lineSpacing As Integer

        Dim DrawTitleSize As Integer
        Dim SessionTitleSize As Integer
        Dim HeatTitleSize As Integer

        Dim prtXFontDrawTitle As XFont
        Dim prtXFontSessionTitle As XFont
        Dim prtXFontHeatTitle As XFont

        Dim AvailableWidth As Integer

        Dim ColumnWidth As Integer
        Dim totNumPages As Integer
        Dim pageWidth As Integer
        Dim pageHeight As Integer

        Dim prtIntHdrHeight As Integer
        Dim prtIntHdrWidth As Integer
        Dim prtIntFtrTop As Integer
        Dim xGr() As XGraphics
        Dim pageCnt, PageLength As Integer
        Dim numLines As Integer
        Dim DoesTextBMP As Boolean
        Dim firstPage As Boolean
        Dim NewPage As PdfPage

        Dim DrawColStart2() As Integer
        Dim ColTitle() As String
        Dim pdfDoc2 As PdfDocument
        Dim ySt As Integer
        Dim ySt2 As Double

        Dim XDrawIncrement As Integer

        Dim DrawText As String
        Dim LineText As String
        Dim PaperLineIncrement, PaperLineSpacing As Integer
        Dim PrevLineIncrement As Integer
        Dim NHeats As Integer
        Dim NSessions, NMaxLines() As Integer
        Dim NLines, firstSession, LastSession As Integer

        Dim prtPen As XPen
        Dim pdfDocScratch As PdfDocument
        Dim ScratchPage As PdfPage
        Dim xGrScratch As XGraphics

        firstPage = True
        pageCnt = 0

        pdfDoc2 = New PdfDocument

        'Scratch page used only to measure text widths
        pdfDocScratch = New PdfDocument
        ' This document is never saved. It exists only to measure text.
        ScratchPage = pdfDocScratch.AddPage()
        xGrScratch = XGraphics.FromPdfPage(ScratchPage)


        DrawTitleSize = 20
        SessionTitleSize = 16
        HeatTitleSize = 12

        prtXFontDrawTitle = New XFont(spPaperFontName, DrawTitleSize, XFontStyleEx.BoldItalic)
        prtXFontSessionTitle = New XFont(spPaperFontName, SessionTitleSize, XFontStyleEx.BoldItalic)
        prtXFontHeatTitle = New XFont(spPaperFontName, HeatTitleSize, XFontStyleEx.BoldItalic)

        lineIncr = 30
        lineSpacing = 10
        XDrawIncrement = 5
        PrevLineIncrement = 2

        StartPosn = 15


        Dim IMGASeedWidth(4) As Integer
        Dim spSeedNumLocation As Integer
        Dim DrawSpacer As Integer

        ReDim ColTitle(4)

        prtPen = New XPen(XColor.FromArgb(0, 0, 0))

        'Bold 14-8 works with 3 0-length footers.
        'Bold 12-6 works with 0 Footers but one page
        'Bold 15-10 works with 2 0-length footers
        'Bold 14-9 works with 1 0-length footers
        PaperLineIncrement = 14
        PaperLineSpacing = 8

        numLines = 0

        Dim spEventName As String = M3b.Comp.Type
        Select Case spEventName
            Case "Team"
                DrawText = "Draw of Teams"
            Case "Pair"
                DrawText = "Draw of Pairs"
            Case "Ind"
                DrawText = "Draw of Riders"
        End Select

        ' NMaxLines(j) is the most lines any printed session has in heat j, and it sets the height
        ' reserved for that heat. The array is sized from the heat count of session 1, and that
        ' count is used for every session.
        ReDim NMaxLines(M3b.Comp.NumHeats(1))
        For i = M3b.Comp.FirstSession To M3b.Comp.LastSession
            For j = 1 To M3b.Comp.NumHeats(1)
                If NMaxLines(j) < M3b.Comp.NumLines(i, j) Then NMaxLines(j) = M3b.Comp.NumLines(i, j)
            Next j
        Next i

        'spPaperMargin is a global parameter in PaperParameters.vb
        'GP_PageHeight and Width are global variables in paper.vb
        'paperparamter gets set in frm paperParam and paper.vb

        For j = 1 To M3b.Comp.NumHeats(1)

            If firstPage = True Then
                firstPage = False
                pageCnt = pageCnt + 1
                NewPage = pdfDoc2.AddPage()
                ' xGr is indexed from 1. Slot 0 stays empty, and one slot is added for each page.
                ReDim Preserve xGr(pageCnt)
                xGr(pageCnt) = XGraphics.FromPdfPage(NewPage)
                Select Case M3b.Comp.NumSessions
                    Case 1
                        DefinePaper2(NewPage, "Portrait", pageWidth, pageHeight, prtIntHdrHeight, prtIntFtrTop)
                        ' With pageWidth 595, CInt(247.5) rounds to the even value 248.
                        IMGASeedWidth(1) = CInt((pageWidth / 2 - 50))
                        ColTitle(1) = ""
                    Case 2
                        DefinePaper2(NewPage, "Portrait", pageWidth, pageHeight, prtIntHdrHeight, prtIntFtrTop)
                        IMGASeedWidth(1) = CInt((pageWidth / 3 - 50))
                        IMGASeedWidth(2) = CInt(2 * (pageWidth / 3) - 50)
                        ColTitle(1) = "Session 1"
                        ColTitle(2) = "Session 2"
                    Case 3
                        DefinePaper2(NewPage, "Portrait", pageWidth, pageHeight, prtIntHdrHeight, prtIntFtrTop)
                        IMGASeedWidth(1) = spPaperMargin
                        IMGASeedWidth(2) = CInt(spPaperMargin + (pageWidth - 2 * spPaperMargin) / 3)
                        ' For example, with pageWidth 595 and spPaperMargin 40, the usable 515
                        ' splits into thirds of 171.67, which puts the columns at 40, 212 and 383.
                        IMGASeedWidth(3) = CInt(spPaperMargin + 2 * ((pageWidth - 2 * spPaperMargin) / 3))
                        ColTitle(1) = "Session 1"
                        ColTitle(2) = "Session 2"
                        ColTitle(3) = "Session 3"
                    Case 4
                        ' Four columns need the page in landscape.
                        DefinePaper2(NewPage, "Landscape", pageWidth, pageHeight, prtIntHdrHeight, prtIntFtrTop)
                        IMGASeedWidth(1) = spPaperMargin
                        IMGASeedWidth(2) = CInt(spPaperMargin + 1 * ((pageWidth - 2 * spPaperMargin) / 4))
                        IMGASeedWidth(3) = CInt(spPaperMargin + 2 * ((pageWidth - 2 * spPaperMargin) / 4))
                        IMGASeedWidth(4) = CInt(spPaperMargin + 3 * ((pageWidth - 2 * spPaperMargin) / 4))
                        ColTitle(1) = "Session 1"
                        ColTitle(2) = "Session 2"
                        ColTitle(3) = "Session 3"
                        ColTitle(4) = "Session 4"
                End Select

                Select Case M3b.Comp.NumSessions
                    Case 1
                        ' A single column runs from its start to the right margin.
                        AvailableWidth = CInt((pageWidth - spPaperMargin - IMGASeedWidth(1)))
                    Case 2, 3, 4
                        ' Every column uses the gap between the first two column starts as its
                        ' width. With 2 sessions on a 595 wide page that is 347 - 148 = 199.
                        AvailableWidth = CInt((IMGASeedWidth(2) - IMGASeedWidth(1)))
                    Case Else
                        MsgBox("Internal Errror")
                End Select

                'set start position for paper lines
                ySt = CInt((prtIntHdrHeight + lineIncr))

                'Column Title has format "draw", "l1", "l2
                For k = M3b.Comp.FirstSession To M3b.Comp.LastSession
                    ' ColTitle and IMGASeedWidth have slots 1 to 4. FirstSession to LastSession
                    ' must therefore stay within 1 to 4 and within NumSessions, whose columns were
                    ' set above.
                    xGr(pageCnt).DrawString(ValPrtTxt(ColTitle(k)), prtXFontDrawTitle, XBrushes.Blue, IMGASeedWidth(k), ySt, XStringFormats.TopLeft)
                Next

                'increment ySt
                ySt = CInt((ySt + DrawTitleSize + lineSpacing))
                PageLength = ySt
                '------


                'have printed page title  and label titles.

            ElseIf (Not (firstPage)) Then


                ' PageLength still holds the top of the previous heat, so this heat starts below
                ' the tallest column of that heat. That keeps all session columns of one heat on
                ' the same row, even when sessions have different line counts.
                ySt2 = PageLength

                ySt2 = ySt2 + StartPosn

                ySt2 = ySt2 + xGr(pageCnt).MeasureString("Heat", prtXFontSessionTitle, XStringFormats.TopLeft).Height
                ySt2 = ySt2 + XDrawIncrement

                'Number of Heats is a constant, 18.  Could be more than 18 if split Heats implemented
                For i = 1 To NMaxLines(j - 1)
                    ySt2 = ySt2 + xGr(pageCnt).MeasureString("Aaaa Bbbb Cccc", prtXFontHeatTitle, XStringFormats.TopLeft).Height
                    ySt2 = ySt2 + PrevLineIncrement
                Next i

                PageLength = CInt(ySt2)

            End If

            'add heats one line at a time until adding another line would cause the draw to overflow the page.
            '(we might need to use the footer to verify the draw fits)
            'If adding a line would cause the draw to overflow it is put on a new page.
            xGr(pageCnt).Dispose()

            xGr(pageCnt) = XGraphics.FromPdfPage(NewPage)

            ySt2 = PageLength
            For k = M3b.Comp.FirstSession To M3b.Comp.LastSession
                'try to add a line to the page.
                ySt = PageLength

                'Show heat number before printing heat
                xGr(pageCnt).DrawString("Heat " & j, prtXFontSessionTitle, XBrushes.Blue, IMGASeedWidth(k), ySt, XStringFormats.TopLeft)
                ' The heat label takes 16 + 5 = 21 points before the first name.
                ySt = CInt((ySt + SessionTitleSize + XDrawIncrement))

                For l = 1 To M3b.Comp.NumLines(k, j)

                    'Get text of cell to print

                    Try
                        'draw name 
                    Catch ex As Exception

                    End Try

                    LineText = tbox2_DrawName(cKey(k, j, l)).Text
                    DoesTextBMP = False

                    If M3b.Comp.DrawMode = "NormalDraw" Or M3b.Comp.DrawMode = "Seeding" Then
                        ' Widths are measured on the scratch page with the heat font. Each pass
                        ' drops one trailing character until the text fits the column. For
                        ' example, if "Abcdefgh" first fits as "Abcdef", the step below turns it
                        ' into "Abcde..".
                        Do While xGrScratch.MeasureString(ValPrtTxt(LineText), prtXFontHeatTitle, XStringFormats.Default).Width > AvailableWidth
                            LineText = Strings.Left(LineText, Len(LineText) - 1)
                            DoesTextBMP = True
                        Loop

                    ElseIf M3b.Comp.DrawMode = "IMGADraw" Then

                        'we want to add the seed number to the front of the text
                        'Then if it overflows, we remove a square from the end of the name string
                        'until the name puts into the column

                        'Add seed number to front of name
                        LineText = "(" & tbox2_DrawNumber(cKey(k, j, l)).Text & ")  " & LineText


                        Do While xGrScratch.MeasureString(ValPrtTxt(LineText), prtXFontHeatTitle, XStringFormats.Default).Width > AvailableWidth
                            LineText = Strings.Left(LineText, Len(LineText) - 1)
                            DoesTextBMP = True
                        Loop

                    Else

                        MsgBox("Invalid DrawMode")
                    End If


                    'If we have cut out a letter, make sure the name denotes that
                    If DoesTextBMP Then
                        ' One more character is dropped so the two dots take its place.
                        LineText = Strings.Left(LineText, Len(LineText) - 1) & ".."
                    End If

                    xGr(pageCnt).DrawString(ValPrtTxt(LineText), prtXFontHeatTitle, XBrushes.Black, IMGASeedWidth(k) + numLines, ySt, XStringFormats.TopLeft)

                    Try
                        'draw name 
                    Catch ex As Exception

                    End Try

                    'increment ySt
                    If l < M3b.Comp.NumLines(k, j) Then
                        ySt = CInt((ySt + HeatTitleSize + PrevLineIncrement))
                    Else
                        ySt = CInt((ySt + HeatTitleSize))
                    End If

                Next l
                If ySt > ySt2 Then ySt2 = ySt
            Next k

            If j <> M3b.Comp.NumHeats(1) Then
                'For the last hea we need to see if we run off the end of the page
                ySt = CInt(ySt2)
                ' This runs after every heat except the last, so NMaxLines(j + 1) is always in
                ' range. The estimate follows the drawing steps: a 15 point gap, the measured
                ' "Heat" height, 5, then one measured line plus 2 for each line, with 12 for the
                ' final line.
                ySt2 = ySt2 + StartPosn
                ySt2 = ySt2 + xGr(pageCnt).MeasureString("Heat", prtXFontSessionTitle, XStringFormats.TopLeft).Height
                ySt2 = ySt2 + XDrawIncrement

                For i = spFirstLine To NMaxLines(j + 1)
                    If i < NMaxLines(j + 1) Then
                        ySt2 = ySt2 + xGr(pageCnt).MeasureString("Aaaa Bbbb Cccc", prtXFontHeatTitle, XStringFormats.TopLeft).Height
                        ySt2 = ySt2 + PrevLineIncrement
                    Else
                        ySt2 = ySt2 + HeatTitleSize
                    End If
                Next i

                ' The next heat is measured before it is drawn. If its bottom would come within 10
                ' points of the footer top, firstPage is set, so the next pass of the heat loop
                ' opens a new page and repeats the session titles. A heat is always drawn whole on
                ' one page and is never split.
                If ySt2 > prtIntFtrTop - 10 Then
                    'We are overflowing the page and need a new one
                    firstPage = True
                Else
                    ySt = CInt((ySt + HeatTitleSize + StartPosn))

                End If

            End If

        Next j


        ' Headers and footers are written only after the last page exists, because each footer
        ' needs the total page count.
        totNumPages = pageCnt
        For pageCnt = 1 To totNumPages
            WritePaperHeader5(xGr(pageCnt), DrawText, True, True)
            WritePaperFooter2(xGr(pageCnt), pageCnt, totNumPages, pageWidth, pageHeight)

        Next

        Try
            DrawPrintFailed = True
            ' CreateDirectory does nothing if the folder already exists.
            Directory.CreateDirectory(spFullPrintFolderName)

            ' The folder name is joined straight to the file name, so it must end with a path
            ' separator. For a competition type other than Team, Pair or Ind, DrawText stays
            ' Nothing and the file is named ".pdf".
            spFullPrintName = spFullPrintFolderName & DrawText & ".pdf"

            pdfDoc2.Save(spFullPrintName)
            DrawPrintFailed = False

            'New 813 - Dump any logo's to file if they exist in db.
            DumpLogosToFile(DrawText)
            If UserMsg Then MsgBox("The " & DrawText & " has been printed to " & spFullPrintName)

        Catch ex As Exception

            ' Errors from creating the folder, saving or dumping logos are only shown to the user.
            ' DrawPrintFailed stays set when the PDF was not saved, so the caller skips the upload.
            MsgBox(ex.Message)
        End Try


    End Sub


    ''' <summary>
    ''' Lays out the same pages as PrintDrawNew, but each name is drawn at its column start.
    ''' </summary>
    Friend Sub PrintDrawOld(ByVal UserMsg As Boolean)

        Dim StartPosn As Integer
        Dim lineIncr As Integer
        Dim lineSpacing As Integer

        Dim DrawTitleSize As Integer
        Dim SessionTitleSize As Integer
        Dim HeatTitleSize As Integer

        Dim prtXFontDrawTitle As XFont
        Dim prtXFontSessionTitle As XFont
        Dim prtXFontHeatTitle As XFont

        Dim AvailableWidth As Integer

        Dim ColumnWidth As Integer
        Dim totNumPages As Integer
        Dim pageWidth As Integer
        Dim pageHeight As Integer

        Dim prtIntHdrHeight As Integer
        Dim prtIntHdrWidth As Integer
        Dim prtIntFtrTop As Integer
        Dim xGr() As XGraphics
        Dim pageCnt, PageLength As Integer
        Dim numLines As Integer
        Dim DoesTextBMP As Boolean
        Dim firstPage As Boolean
        Dim NewPage As PdfPage

        Dim DrawColStart2() As Integer
        Dim ColTitle() As String
        Dim pdfDoc2 As PdfDocument
        Dim ySt As Integer
        Dim ySt2 As Double

        Dim XDrawIncrement As Integer

        Dim DrawText As String
        Dim LineText As String
        Dim PaperLineIncrement, PrevLineIncrement As Integer
        Dim NHeats As Integer
        Dim NSessions, NMaxLines() As Integer
        Dim NLines, firstSession, LastSession As Integer

        Dim pdfDocScratch As PdfDocument
        Dim ScratchPage As PdfPage
        Dim xGrScratch As XGraphics

        firstPage = True
        pageCnt = 0

        pdfDoc2 = New PdfDocument

        'Scratch page used only to measure text widths
        pdfDocScratch = New PdfDocument
        ScratchPage = pdfDocScratch.AddPage()
        xGrScratch = XGraphics.FromPdfPage(ScratchPage)


        DrawTitleSize = 20
        SessionTitleSize = 16
        HeatTitleSize = 12

        prtXFontDrawTitle = New XFont(spPaperFontName, DrawTitleSize, XFontStyleEx.BoldItalic)
        prtXFontSessionTitle = New XFont(spPaperFontName, SessionTitleSize, XFontStyleEx.BoldItalic)
        prtXFontHeatTitle = New XFont(spPaperFontName, HeatTitleSize, XFontStyleEx.BoldItalic)

        lineIncr = 30
        lineSpacing = 10
        XDrawIncrement = 5
        PrevLineIncrement = 2

        StartPosn = 15


        Dim IMGASeedWidth(4) As Integer
        Dim spSeedNumLocation As Integer
        Dim DrawSpacer As Integer

        ReDim ColTitle(4)

        numLines = 0

        Dim spEventName As String = M3b.Comp.Type
        Select Case spEventName
            Case "Team"
                DrawText = "Draw of Teams"
            Case "Pair"
                DrawText = "Draw of Pairs"
            Case "Ind"
                DrawText = "Draw of Riders"
        End Select


        ReDim NMaxLines(M3b.Comp.NumHeats(1))
        For i = M3b.Comp.FirstSession To M3b.Comp.LastSession
            For j = 1 To M3b.Comp.NumHeats(1)
                If NMaxLines(j) < M3b.Comp.NumLines(i, j) Then NMaxLines(j) = M3b.Comp.NumLines(i, j)
            Next j
        Next i

        'spPaperMargin is a global parameter in PaperParameters.vb
        'GP_PageHeight and Width are global variables in paper.vb
        'paperparamter gets set in frm paperParam and paper.vb

        For j = 1 To M3b.Comp.NumHeats(1)

            If firstPage = True Then
                firstPage = False
                pageCnt = pageCnt + 1
                NewPage = pdfDoc2.AddPage()
                ReDim Preserve xGr(pageCnt)
                xGr(pageCnt) = XGraphics.FromPdfPage(NewPage)
                Select Case M3b.Comp.NumSessions
                    Case 1
                        DefinePaper2(NewPage, "Portrait", pageWidth, pageHeight, prtIntHdrHeight, prtIntFtrTop)
                        IMGASeedWidth(1) = CInt((pageWidth / 2 - 50))
                        ColTitle(1) = ""
                    Case 2
                        DefinePaper2(NewPage, "Portrait", pageWidth, pageHeight, prtIntHdrHeight, prtIntFtrTop)
                        IMGASeedWidth(1) = CInt((pageWidth / 3 - 50))
                        IMGASeedWidth(2) = CInt(2 * (pageWidth / 3) - 50)
                        ColTitle(1) = "Session 1"
                        ColTitle(2) = "Session 2"
                    Case 3
                        DefinePaper2(NewPage, "Portrait", pageWidth, pageHeight, prtIntHdrHeight, prtIntFtrTop)
                        IMGASeedWidth(1) = spPaperMargin
                        IMGASeedWidth(2) = CInt(spPaperMargin + (pageWidth - 2 * spPaperMargin) / 3)
                        IMGASeedWidth(3) = CInt(spPaperMargin + 2 * ((pageWidth - 2 * spPaperMargin) / 3))
                        ColTitle(1) = "Session 1"
                        ColTitle(2) = "Session 2"
                        ColTitle(3) = "Session 3"
                    Case 4
                        DefinePaper2(NewPage, "Landscape", pageWidth, pageHeight, prtIntHdrHeight, prtIntFtrTop)
                        IMGASeedWidth(1) = spPaperMargin
                        IMGASeedWidth(2) = CInt(spPaperMargin + 1 * ((pageWidth - 2 * spPaperMargin) / 4))
                        IMGASeedWidth(3) = CInt(spPaperMargin + 2 * ((pageWidth - 2 * spPaperMargin) / 4))
                        IMGASeedWidth(4) = CInt(spPaperMargin + 3 * ((pageWidth - 2 * spPaperMargin) / 4))
                        ColTitle(1) = "Session 1"
                        ColTitle(2) = "Session 2"
                        ColTitle(3) = "Session 3"
                        ColTitle(4) = "Session 4"
                End Select

                Select Case M3b.Comp.NumSessions
                    Case 1
                        AvailableWidth = CInt((pageWidth - spPaperMargin - IMGASeedWidth(1)))
                    Case 2, 3, 4
                        AvailableWidth = CInt((IMGASeedWidth(2) - IMGASeedWidth(1)))
                    Case Else
                        MsgBox("Internal Errror")
                End Select

                'set start position for paper lines
                ySt = CInt((prtIntHdrHeight + lineIncr))

                'Column Title has format "draw", "l1", "l2
                For k = M3b.Comp.FirstSession To M3b.Comp.LastSession
                    xGr(pageCnt).DrawString(ValPrtTxt(ColTitle(k)), prtXFontDrawTitle, XBrushes.Blue, IMGASeedWidth(k), ySt, XStringFormats.TopLeft)
                Next

                'increment ySt
                ySt = CInt((ySt + DrawTitleSize + lineSpacing))
                PageLength = ySt
                '------


                'have printed page title  and label titles.

            Else


                ySt2 = PageLength

                ySt2 = ySt2 + StartPosn

                ySt2 = ySt2 + xGr(pageCnt).MeasureString("Heat", prtXFontSessionTitle, XStringFormats.TopLeft).Height
                ySt2 = ySt2 + XDrawIncrement

                'Number of Heats is a constant, 18.  Could be more than 18 if split Heats implemented
                For i = 1 To NMaxLines(j - 1)
                    ySt2 = ySt2 + xGr(pageCnt).MeasureString("Aaaa Bbbb Cccc", prtXFontHeatTitle, XStringFormats.TopLeft).Height
                    ySt2 = ySt2 + PrevLineIncrement
                Next i

                PageLength = CInt(ySt2)

            End If

            'add heats one line at a time until adding another line would cause the draw to overflow the page.
            '(we might need to use the footer to verify the draw fits)
            'If adding a line would cause the draw to overflow it is put on a new page.
            xGr(pageCnt).Dispose()

            xGr(pageCnt) = XGraphics.FromPdfPage(NewPage)

            ySt2 = PageLength
            For k = M3b.Comp.FirstSession To M3b.Comp.LastSession
                'try to add a line to the page.
                ySt = PageLength

                'Show heat number before printing heat
                xGr(pageCnt).DrawString("Heat " & j, prtXFontSessionTitle, XBrushes.Blue, IMGASeedWidth(k), ySt, XStringFormats.TopLeft)
                ySt = CInt((ySt + SessionTitleSize + XDrawIncrement))

                For l = 1 To M3b.Comp.NumLines(k, j)

                    'Get text of cell to print

                    LineText = tbox2_DrawName(cKey(k, j, l)).Text
                    DoesTextBMP = False

                    If M3b.Comp.DrawMode = "NormalDraw" Or M3b.Comp.DrawMode = "Seeding" Then
                        Do While xGrScratch.MeasureString(ValPrtTxt(LineText), prtXFontHeatTitle, XStringFormats.Default).Width > AvailableWidth
                            LineText = Strings.Left(LineText, Len(LineText) - 1)
                            DoesTextBMP = True
                        Loop

                    ElseIf M3b.Comp.DrawMode = "IMGADraw" Then

                        'we want to add the seed number to the front of the text
                        'Then if it overflows, we remove a square from the end of the name string
                        'until the name puts into the column

                        'Add seed number to front of name
                        LineText = "(" & tbox2_DrawNumber(cKey(k, j, l)).Text & ")  " & LineText


                        Do While xGrScratch.MeasureString(ValPrtTxt(LineText), prtXFontHeatTitle, XStringFormats.Default).Width > AvailableWidth
                            LineText = Strings.Left(LineText, Len(LineText) - 1)
                            DoesTextBMP = True
                        Loop

                    Else

                        MsgBox("Invalid DrawMode")
                    End If


                    'If we have cut out a letter, make sure the name denotes that
                    If DoesTextBMP Then
                        LineText = Strings.Left(LineText, Len(LineText) - 1) & ".."
                    End If

                    xGr(pageCnt).DrawString(ValPrtTxt(LineText), prtXFontHeatTitle, XBrushes.Black, IMGASeedWidth(k), ySt, XStringFormats.TopLeft)

                    'increment ySt
                    If l < M3b.Comp.NumLines(k, j) Then
                        ySt = CInt((ySt + HeatTitleSize + PrevLineIncrement))
                    Else
                        ySt = CInt((ySt + HeatTitleSize))
                    End If

                Next l
                If ySt > ySt2 Then ySt2 = ySt
            Next k

            If j <> M3b.Comp.NumHeats(1) Then
                'For the last hea we need to see if we run off the end of the page
                ySt = CInt(ySt2)
                ySt2 = ySt2 + StartPosn
                ySt2 = ySt2 + xGr(pageCnt).MeasureString("Heat", prtXFontSessionTitle, XStringFormats.TopLeft).Height
                ySt2 = ySt2 + XDrawIncrement

                For i = spFirstLine To NMaxLines(j + 1)
                    If i < NMaxLines(j + 1) Then
                        ySt2 = ySt2 + xGr(pageCnt).MeasureString("Aaaa Bbbb Cccc", prtXFontHeatTitle, XStringFormats.TopLeft).Height
                        ySt2 = ySt2 + PrevLineIncrement
                    Else
                        ySt2 = ySt2 + HeatTitleSize
                    End If
                Next i

                If ySt2 > prtIntFtrTop - 10 Then
                    'We are overflowing the page and need a new one
                    firstPage = True
                Else
                    ySt = CInt((ySt + HeatTitleSize + StartPosn))

                End If

            End If

        Next j


        totNumPages = pageCnt
        For pageCnt = 1 To totNumPages
            WritePaperHeader5(xGr(pageCnt), DrawText, True, True)
            WritePaperFooter2(xGr(pageCnt), pageCnt, totNumPages, pageWidth, pageHeight)

        Next

        Try
            DrawPrintFailed = True
            Directory.CreateDirectory(spFullPrintFolderName)

            spFullPrintName = spFullPrintFolderName & DrawText & ".pdf"

            pdfDoc2.Save(spFullPrintName)
            DrawPrintFailed = False

            'New 813 - Dump any logo's to file if they exist in db.
            DumpLogosToFile(DrawText)
            If UserMsg Then MsgBox("The " & DrawText & " has been printed to " & spFullPrintName)

        Catch ex As Exception

            MsgBox(ex.Message)
        End Try


    End Sub

    Private Function GetNationalFlag(ByVal X As Integer) As String

    End Function

    Private Sub PrintNationalFlag(ByVal pageNumber As Integer, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer)

    End Sub
    ''' <summary>
    ''' The draw is uploaded only after CorrectDraw("Upload") passes. The PDF is written first,
    ''' under the same name that pdfFileName is given below.
    ''' </summary>
    Private Sub btn_UploadDraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UploadDraw.Click

        Dim Ascii As String
        'Don't bother creating Arbitrary Part.  That file is not restored on recall

        If Not CorrectDraw("Upload") Then

            Exit Sub
        End If

        If tpAutoTest Then
            ' Only test number "106" itself selects PrintDrawNew.
            If tpAutoTestNumber = "106" Then
                PrintDrawNew(False)
            Else
                PrintDrawOld(False)
            End If

        Else
            PrintDrawOld(False)

        End If

        If DrawPrintFailed Then Exit Sub

        Dim CompBytes() As Byte = String2ByteArray(CreateWebCompInfo(1))
        ' The text draw is built from M3b.Comp, while the PDF was drawn from the screen text
        ' boxes.
        Dim DrawBytes() As Byte = String2ByteArray(CreateWebDrawV2())

        Dim pdfFileName As String
        Dim pdfEventType As String
        Select Case M3b.Comp.Type
            Case "Team"
                ' These names must match DrawText & ".pdf" in the print routines, so the name
                ' passed matches the saved file.
                pdfFileName = "Draw of Teams.pdf"
            Case "Pair"
                pdfFileName = "Draw of Pairs.pdf"
            Case "Ind"
                pdfFileName = "Draw of Riders.pdf"
        End Select
        Ascii = "TheDraw"

        FtpUpload(True, 1, GP_Country, M3b.Comp.ID, CompBytes, DrawBytes, pdfFileName, Ascii)


        '20130714-1 Do not allow the top level form to receive input focus after a sub form is closed.
        'This was a specific problem in the draw screen when multiple subforms were called from the toolstrip
        'Make the panel that contains most of the form data the new 'top of the world".  
        'The top form was still able to receive pgdn/pgup input causing a tab page switch when
        'menu items were selected.
        pnl_FormData.Focus()


    End Sub

    ''' <summary>
    ''' Builds the text draw, one value per line, in a fixed order: the version, the dummy line, a
    ''' blank line, the on-screen session count, the session count, heats per session, lines per
    ''' heat, session labels, TPI totals, then the names. For example, 2 sessions with 2 heats of 3
    ''' lines in NormalDraw give 3 + 1 + 1 + 2 + 4 + 2 + 2 + 12 = 27 lines.
    ''' </summary>
    Private Function CreateWebDrawV2() As String
        Dim i, j, k, l As Integer
        Dim NumLines1 As Integer
        Dim DrawText As String
        Dim Key As String


        DrawText = ""
        'Part 0 Header Info
        '---Save Version of Code that saves StartList
        DrawText = M12.sp_thisGP_VersionReleaseFix & vbCrLf
        '----

        'This data needs to be defined in a startup form that happens before everything else.
        'This is internal data that is global to all games so don't need to save it.

        DrawText = DrawText & "Part 1 (Dummy Line )" & vbCrLf


        'Part 1 GLOBAL COMPETITION PARAMETERS
        '-----------------------------------
        'Next Line
        DrawText = DrawText & vbCrLf

        Dim NSessions As Integer

        ' Seeding writes one on-screen session, so only session 1 names follow. The counts below
        ' still cover every session.
        If M3b.Comp.DrawMode = "Seeding" Then
            NSessions = 1
        Else
            NSessions = M3b.Comp.NumSessions
        End If

        'Next Line
        DrawText = DrawText & NSessions & vbCrLf 'this is the number of sessions on the screen (note exception above for seeding)

        'Draw Screens only come from the web.  So NumSessions will always be 1 (true session) 
        'We're expanding this to allow for multiple sessions.
        'Next Line Numsessions
        DrawText = DrawText & M3b.Comp.NumSessions & vbCrLf

        For i = 1 To M3b.Comp.NumSessions
            'Next row .. nheats by session.
            DrawText = DrawText & M3b.Comp.NumHeats(i) & vbCrLf
        Next

        For i = 1 To M3b.Comp.NumSessions
            'Next row .. nheats by session.
            For j = 1 To M3b.Comp.NumHeats(i)
                DrawText = DrawText & M3b.Comp.NumLines(i, j) & vbCrLf
            Next
        Next

        For i = 1 To M3b.Comp.NumSessions
            'Next row .. nheats by session.
            DrawText = DrawText & "Session " & i & vbCrLf
        Next

        'Really this shouldn't be hard coded to 1st heat in the session.
        '9-17-2006
        For i = 1 To M3b.Comp.NumSessions
            'Next row .. nheats by session.
            DrawText = DrawText & M3b.Comp.TotNumTPIs() & vbCrLf
        Next

        'output the name of each line.
        Dim spFieldName As String
        Dim spSeedNum As Integer

        spFieldName = Nothing
        For i = 1 To NSessions
            For j = 1 To M3b.Comp.NumHeats(i)
                For k = 1 To M3b.Comp.NumLines(i, j)

                    ' Reset for each line, so only IMGADraw lines get the "(n) " prefix. That
                    ' prefix has one space here, while the PDF uses two.
                    spFieldName = Nothing

                    If M3b.Comp.DrawMode = "IMGADraw" Then
                        spFieldName = "(" & M3b.Comp.DrawNumber(i, j, k) & ") "
                    End If

                    DrawText = DrawText & spFieldName & M3b.Comp.DrawName(i, j, k) & vbCrLf

                Next
            Next
        Next
        CreateWebDrawV2 = DrawText

    End Function
    ''' <summary>
    ''' Writes the version, session count, heat count of session 1, TPI total and the line counts of
    ''' session 1's heats, then the names from the text boxes for every session. DrawText starts as
    ''' Nothing, which joins as an empty string.
    ''' </summary>
    Private Function CreateWebDraw_OLD_v1() As String
        Dim i, j, k, l As Integer
        Dim NumLines1 As Integer
        Dim DrawText As String
        Dim Key As String
        Dim DrawNumber As String

        DrawText = DrawText & M12.sp_thisGP_VersionReleaseFix & vbCrLf
        'Part 2 COMPETITION DRAW
        '-----------------------
        'Next Line
        DrawText = DrawText & M3b.Comp.NumSessions & vbCrLf
        DrawText = DrawText & M3b.Comp.NumHeats(1) & vbCrLf

        DrawText = DrawText & M3b.Comp.TotNumTPIs() & vbCrLf

        'output the name of each line.

        'Set max number of lines
        '------------------------
        For j = 1 To M3b.Comp.NumHeats(1)
            DrawText = DrawText & M3b.Comp.NumLines(1, j) & vbCrLf
        Next j

        'Set name of each line
        '------------------------
        For k = 1 To M3b.Comp.NumSessions
            For j = 1 To M3b.Comp.NumHeats(1)
                For l = 1 To M3b.Comp.NumLines(k, j)
                    DrawText = DrawText & tbox2_DrawName(cKey(k, j, l)).Text & vbCrLf
                Next
            Next
        Next k

        CreateWebDraw_OLD_v1 = DrawText

    End Function


End Class
