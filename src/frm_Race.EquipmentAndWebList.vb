' Builds printable race documents and the web race list for a competition form. Print2Columns lays
' out the races of two consecutive sessions side by side on a PDF page, and MLPRaceName swaps each
' race name for its entry in another race-name list. The equipment button reads race and equipment
' data files, splits every text into per-cell word arrays, fixes five column widths and then draws
' one bordered table per session (two pages above ten races) before saving the PDF. The upload
' button joins a competition-info text and the line-based race list from CreateWebRaceListV2 and
' passes both to FtpUpload.
Imports System.IO
Imports GemBox.Spreadsheet
Imports System.Runtime.InteropServices.Marshal
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing.Layout

Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sent unchanged as an argument to FtpUpload with each race-list upload.
    ''' </summary>
    Private CompID As String

    ''' <summary>
    ''' Draws two headings and two race columns for Session and Session+1 at the same height.
    ''' SpaceHCounter is ByRef: it enters as the current Y position and leaves as the Y below the
    ''' longer column, so the caller can keep drawing beneath.
    ''' </summary>
    Public Sub Print2Columns(ByVal lgux As Integer, ByVal xRTPL() As xOriginalRaces, ByVal page As PdfPage, ByVal gfx As XGraphics, ByVal SectionFont As PdfSharp.Drawing.XFont, ByVal RaceFont As PdfSharp.Drawing.XFont, ByVal Session As Integer, ByRef SpaceHCounter As Integer, ByVal SectionHeading1 As String, ByVal SectionHeading2 As String, ByVal SpaceBeforeSectionHeading As Integer, ByVal SpaceAfterSectionHeading As Integer, ByVal SpaceAfterRaceLine As Integer, ByVal FontSizeSectionHeading As Integer, ByVal FontSizeRacename As Integer)

        Dim x2, n, SpaceHCounter1, SpaceHCounter2 As Integer
        Dim r As String

        SpaceHCounter += SpaceBeforeSectionHeading

        SpaceHCounter1 = 0
        SpaceHCounter2 = 0

        ' The right column starts at half the page width, and both columns are indented by 2 *
        ' spPaperMargin from their own left edge.
        x2 = CInt(page.Width / 2)

        gfx.DrawString(ValPrtTxt(SectionHeading1), SectionFont, XBrushes.Black, 2 * spPaperMargin, SpaceHCounter, XStringFormats.TopLeft)
        gfx.DrawString(ValPrtTxt(SectionHeading2), SectionFont, XBrushes.Black, x2 + 2 * spPaperMargin, SpaceHCounter, XStringFormats.TopLeft)

        SpaceHCounter += FontSizeSectionHeading + SpaceAfterSectionHeading

        'Save SpaceHCounter from first column
        SpaceHCounter1 = SpaceHCounter

        ' Each race line moves the cursor down by FontSizeRacename + SpaceAfterRaceLine. With 10
        ' and 2, five races starting at Y=100 end at Y=160.
        For n = 1 To Comp.NumRaces(Session)
            r = MLPRaceName(lgux, xRTPL, cbox_Race(Session, n).Text)
            gfx.DrawString(ValPrtTxt(r), RaceFont, XBrushes.Black, 2 * spPaperMargin, SpaceHCounter, XStringFormats.TopLeft)
            SpaceHCounter += FontSizeRacename + SpaceAfterRaceLine
        Next

        'Save SpaceHCounter from second column
        SpaceHCounter2 = SpaceHCounter

        'Reset lower part on page for second column
        SpaceHCounter = SpaceHCounter1

        ' The right column restarts at SpaceHCounter1, the Y just below the headings, so both
        ' columns share a top line.
        For n = 1 To Comp.NumRaces(Session + 1)
            r = MLPRaceName(lgux, xRTPL, cbox_Race(Session + 1, n).Text)
            gfx.DrawString(ValPrtTxt(r), RaceFont, XBrushes.Black, x2 + 2 * spPaperMargin, SpaceHCounter, XStringFormats.TopLeft)
            SpaceHCounter += FontSizeRacename + SpaceAfterRaceLine
        Next

        'Set SpaceHCounter to the lower part of the two columns
        If SpaceHCounter < SpaceHCounter2 Then
            ' The cursor ends at the larger of the two column bottoms. For example, a left end of
            ' 160 and a right end of 136 leave SpaceHCounter at 160.
            SpaceHCounter = SpaceHCounter2
        End If


    End Sub

    ''' <summary>
    ''' Looks up orgRaceName in the list at xRTPL(0) and returns the name at the same position in
    ''' the list at xRTPL(PlguIndex). Index 0 skips translation and returns the name as given.
    ''' </summary>
    Private Function MLPRaceName(ByVal PlguIndex As Integer, ByVal xRTPL() As xOriginalRaces, ByVal orgRaceName As String) As String

        Dim aEnd, c As Integer
        Dim r As String

        If PlguIndex = 0 Then
            Return orgRaceName
        End If

        ' Race(0) is never compared; matching runs over positions 1 to the last element.
        aEnd = xRTPL(0).Race.Length - 1
        For c = 1 To aEnd
            If orgRaceName = xRTPL(0).Race(c) Then
                Exit For
            End If
        Next

        ' When no match breaks the loop, a VB For leaves c at aEnd + 1. For example, with Race =
        ' {_, "A", "B"}, "B" stops at c = 2, while "C" leaves c = 3, which is past aEnd = 2.
        If c > aEnd Then
            r = ""
        Else
            r = xRTPL(PlguIndex).Race(c)
        End If
        ' A missing match and an empty translated entry both produce the same visible marker text.
        If r = "" Then
            r = "--- not found ---"
        End If

        Return r

    End Function

    ''' <summary>
    ''' Builds the equipment PDF. It matches each chosen race to the equipment data, turns five
    ''' texts per race into word arrays, sizes the columns once, then draws one table per session
    ''' and finally adds headers and footers.
    ''' </summary>
    Private Sub btn_PrintEquipment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintEquipment.Click

        Dim gfx_Equipment() As XGraphics
        Dim page_Equipment As PdfPage
        Dim r, y2, y4, y5, y6, y7 As Integer
        Dim h1, maxWord, MaxYspace As Integer
        Dim w1() As Integer
        Dim w2() As Integer
        Dim w3() As Integer
        Dim w4() As Integer
        Dim w5() As Integer
        Dim h6 As Integer
        Dim cxPage, cyPage, paperMarginX, paperMarginY As Integer
        Dim PrintWidth, pagePosY As Integer
        Dim PassCount5, PassCount6 As Integer

        Dim FontSizeHeaderPage As Integer
        Dim FontSizeHeader As Integer
        Dim FontSizeHeaderSmall As Integer
        Dim FontSizeHeaderBig As Integer
        Dim FontSizeData As Integer

        Dim headerPage As String = "Equipment Layout"

        FontSizeHeaderPage = 16
        FontSizeHeaderSmall = 12
        FontSizeHeader = 12
        FontSizeHeaderBig = 18
        FontSizeData = 10

        ReDim w1(6)
        ReDim w2(6)
        ReDim w3(6)
        ReDim w4(6)
        ReDim w5(6)

        MaxYspace = 15
        maxWord = 20
        h1 = 10
        h6 = 15

        'Data count
        Dim i1, i2 As Integer

        Dim pdfDoc As New PdfDocument

        Dim fontSectionHeadingPage As New PdfSharp.Drawing.XFont(spPaperFontName, FontSizeHeaderPage, XFontStyleEx.BoldItalic)
        Dim fontSectionHeadingSmall As New PdfSharp.Drawing.XFont(spPaperFontName, FontSizeHeaderSmall, XFontStyleEx.BoldItalic)
        Dim fontSectionHeading As New PdfSharp.Drawing.XFont(spPaperFontName, FontSizeHeader, XFontStyleEx.BoldItalic)
        Dim fontSectionHeadingBig As New PdfSharp.Drawing.XFont(spPaperFontName, FontSizeHeaderBig, XFontStyleEx.BoldItalic)
        Dim fontRaceLine As New PdfSharp.Drawing.XFont(spPaperFontName, FontSizeData, XFontStyleEx.Regular)

        Dim penEquTable As New PdfSharp.Drawing.XPen(XColors.Black, 1)

        Dim SpaceHCounter, SpaceHCounter3, SpaceHCounter4 As Integer
        Dim xf As PdfSharp.Drawing.Layout.XTextFormatter
        ' These arrays are indexed by session and race number, so up to 6 sessions and up to 14
        ' races per session fit. Index 0 stays unused.
        Dim newTextEquRaceName(6, 14), newTextWord(6, 14), newTextEquCorner1(6, 14), newTextEquCorner2(6, 14) As String

        'Variables to convert Text array
        Dim textArray() As String

        'new Equipment Files
        Dim EquName As xOriginalEquipment
        Dim EquRaceName As xOriginalRaces
        Dim w9 As Integer
        Dim IsEncrypted As Boolean
        Dim PassCount, PassCount2, Session, Session2, i As Integer

        'Open & read Race Files      
        xReadAllRaces("Races_" & Comp.Type & "_" & Comp.RaceType & ".dat", EquRaceName, IsEncrypted)
        ' Both data files are picked by the same Comp.Type and Comp.RaceType suffix. The race
        ' list's positions line up with the first index of EquName.Equipment.
        xReadAllEquipment("Equ_" & Comp.Type & "_" & Comp.RaceType & ".dat", EquName, IsEncrypted)

        'select the right Race
        Dim OldRaceNameIndex As Integer = EquRaceName.Race.Length - 1
        Dim OldRaceNameNR As Integer
        ' Finds the position of the combo box's race name in EquRaceName.Race, starting at 1.
        ' Position 0 means not found, and then all three equipment texts become empty strings.
        For PassCount = 1 To Comp.LastFinal
            For Session = 1 To Comp.NumRaces(PassCount)
                OldRaceNameNR = 0
                For i = 1 To OldRaceNameIndex
                    If cbox_Race(PassCount, Session).Text = EquRaceName.Race(i) Then
                        OldRaceNameNR = i
                        Exit For
                    End If
                Next
                newTextEquRaceName(PassCount, Session) = cbox_Race(PassCount, Session).Text

                ' Equipment fields 1, 2 and 3 feed the "1st. rider", "Playing Area" and "2 yard
                ' line" columns.
                If OldRaceNameNR > 0 Then
                    newTextWord(PassCount, Session) = EquName.Equipment(OldRaceNameNR, 1)
                Else
                    newTextWord(PassCount, Session) = ""
                End If
                If OldRaceNameNR > 0 Then
                    newTextEquCorner1(PassCount, Session) = EquName.Equipment(OldRaceNameNR, 2)
                Else
                    newTextEquCorner1(PassCount, Session) = ""
                End If
                If OldRaceNameNR > 0 Then
                    newTextEquCorner2(PassCount, Session) = EquName.Equipment(OldRaceNameNR, 3)
                Else
                    newTextEquCorner2(PassCount, Session) = ""
                End If
            Next
        Next

        'set Data Counter
        i1 = 0

        ' The per-cell arrays cover all sessions, semifinals and finals. Their second dimension is
        ' the largest race count of any of them.
        Dim sessions As Integer = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
        Dim MaxSpaceNR As Integer = 0
        For PassCount = 1 To sessions
            If MaxSpaceNR < Comp.NumRaces(PassCount) Then
                MaxSpaceNR = Comp.NumRaces(PassCount)
            End If
        Next

        'dim arrays
        Dim astartWordsY1(sessions, MaxSpaceNR) As Integer
        ' Each astartWordsY array holds a word count per session and race for one column. The
        ' matching ac arrays hold those words in their third dimension, starting at 1.
        Dim astartWordsY2(sessions, MaxSpaceNR) As Integer
        Dim astartWordsY3(sessions, MaxSpaceNR) As Integer
        Dim astartWordsY4(sessions, MaxSpaceNR) As Integer
        Dim astartWordsY5(sessions, MaxSpaceNR) As Integer

        'text array
        Dim acRN(sessions, MaxSpaceNR, 1), acWord(sessions, MaxSpaceNR, 1), acC1(sessions, MaxSpaceNR, 0), ac2(sessions, MaxSpaceNR, 0), acERT(sessions, MaxSpaceNR, 0) As String

        'fill in Array index
        For PassCount2 = 1 To sessions
            ' Column one holds just the race number as a single word, so its count is always 1.
            For Session2 = 1 To Comp.NumRaces(PassCount2)
                astartWordsY1(PassCount2, Session2) = 1
                acRN(PassCount2, Session2, 1) = CStr(Session2)
            Next
        Next

        'Name of Race
        For PassCount2 = 1 To sessions
            For Session2 = 1 To Comp.NumRaces(PassCount2)

                ' After the call, the count stored in astartWordsY2 bounds the copy loop and sizes
                ' the third dimension. textArray is read from index 1.
                textArray = ConvertTextLine2Array(newTextEquRaceName(PassCount2, Session2), astartWordsY2(PassCount2, Session2))

                ' The third dimension grows to the largest word count seen so far. ReDim Preserve
                ' may change only the last dimension, which is the only one that changes here.
                If astartWordsY2(PassCount2, Session2) > UBound(acWord, 3) Then
                    ReDim Preserve acWord(sessions, MaxSpaceNR, astartWordsY2(PassCount2, Session2))
                End If

                'fill the Array
                For i = 1 To astartWordsY2(PassCount2, Session2)
                    acWord(PassCount2, Session2, i) = textArray(i)
                Next

            Next
        Next

        'fill Array Equ 1st rider
        For PassCount2 = 1 To sessions
            For Session2 = 1 To Comp.NumRaces(PassCount2)

                ' The same split-and-grow steps repeat for the three equipment fields, in acC1,
                ' ac2 and acERT.
                textArray = ConvertTextLine2Array(newTextWord(PassCount2, Session2), astartWordsY3(PassCount2, Session2))

                If astartWordsY3(PassCount2, Session2) > UBound(acC1, 3) Then
                    ReDim Preserve acC1(sessions, MaxSpaceNR, astartWordsY3(PassCount2, Session2))
                End If

                'fill the Array
                For i = 1 To astartWordsY3(PassCount2, Session2)
                    acC1(PassCount2, Session2, i) = textArray(i)
                Next

            Next
        Next

        'fill Array Equ1
        For PassCount2 = 1 To sessions
            For Session2 = 1 To Comp.NumRaces(PassCount2)

                textArray = ConvertTextLine2Array(newTextEquCorner1(PassCount2, Session2), astartWordsY4(PassCount2, Session2))

                If astartWordsY4(PassCount2, Session2) > UBound(ac2, 3) Then
                    ReDim Preserve ac2(sessions, MaxSpaceNR, astartWordsY4(PassCount2, Session2))
                End If

                'fill the Array
                For i = 1 To astartWordsY4(PassCount2, Session2)
                    ac2(PassCount2, Session2, i) = textArray(i)
                Next

            Next
        Next

        'fill Array Equ2
        For PassCount2 = 1 To sessions
            For Session2 = 1 To Comp.NumRaces(PassCount2)

                textArray = ConvertTextLine2Array(newTextEquCorner2(PassCount2, Session2), astartWordsY5(PassCount2, Session2))

                If astartWordsY5(PassCount2, Session2) > UBound(acERT, 3) Then
                    ReDim Preserve acERT(sessions, MaxSpaceNR, astartWordsY5(PassCount2, Session2))
                End If

                'fill the Array
                For i = 1 To astartWordsY5(PassCount2, Session2)
                    acERT(PassCount2, Session2, i) = textArray(i)
                Next

            Next
        Next

        'Num of Data
        i2 = 0

        'new PDF

        'scan for height of columns
        Dim pdfDoc_Equ As New PdfDocument
        ' This document and page are used only to get paper size and margins through DefinePaper2
        ' before widths are computed. pdfDoc is the one that is saved.
        Dim page_Equ As PdfPage = pdfDoc_Equ.AddPage

        DefinePaper2(page_Equ, "Portrait", cxPage, cyPage, paperMarginY, paperMarginX)

        ' PrintWidth is the page width minus a margin on each side. Columns one to five together
        ' must fill exactly this width.
        PrintWidth = cxPage - spPaperMargin - spPaperMargin 'Width of Printable Area 

        'The width of the Columns must be equal on each page, on very page could be different race entires, so we have to search for the biggest number to set the 3 Column width
        'set the column width for the given session
        For PassCount2 = 1 To sessions
            'column width
            i2 = FindLongestWord2(acRN, fontSectionHeadingBig, astartWordsY1)
            ' None of these arguments depend on PassCount2, so each session gets the same w1, w2
            ' and w3. This keeps columns equal across pages. The race-number column is 1.5 times
            ' its widest entry.
            w1(PassCount2) = CInt(1.5 * i2)

            'column width
            i2 = FindLongestWord2(acWord, fontSectionHeadingBig, astartWordsY2)
            ' The race-name column is clamped between MaxYspace% (15) and maxWord% (20) of
            ' PrintWidth. With PrintWidth 500: a longest word of 60 gives 75, 90 gives 90, and 120
            ' gives 100.
            If i2 > CInt(0.01 * PrintWidth * MaxYspace) Then
                w2(PassCount2) = i2
            Else
                w2(PassCount2) = CInt(0.01 * PrintWidth * MaxYspace)
            End If
            If i2 > CInt(0.01 * PrintWidth * maxWord) Then
                w2(PassCount2) = CInt(0.01 * PrintWidth * maxWord)
            End If

            'column width
            i2 = FindLongestWord2(acC1, fontSectionHeadingBig, astartWordsY3)
            ' The "1st. rider" column is clamped the same way, between h1% (10) and h6% (15), so
            ' 50 to 75 at PrintWidth 500.
            If i2 > CInt(0.01 * PrintWidth * h1) Then
                w3(PassCount2) = i2
            Else
                w3(PassCount2) = CInt(0.01 * PrintWidth * h1)
            End If
            If i2 > CInt(0.01 * PrintWidth * h6) Then
                w3(PassCount2) = CInt(0.01 * PrintWidth * h6)
            End If

        Next

        ' set column to equal width for every page
        For PassCount2 = 1 To sessions

            ' The remaining width is split two thirds to "Playing Area" and one third to "2 yard
            ' line". Each share is rounded by CInt. With 500 − 30 − 75 − 50 = 345, w4 = 230 and w5
            ' = 115.
            w9 = PrintWidth - w1(PassCount2) - w2(PassCount2) - w3(PassCount2)

            w4(PassCount2) = 2 * CInt(w9 / 3)
            w5(PassCount2) = 1 * CInt(w9 / 3)

            ' Rounding can make the five widths miss PrintWidth by a unit. The difference is taken
            ' out of w4. With a remainder of 346: w4 = 230, w5 = 115, the sum is 499, the
            ' overshoot is −1, so w4 becomes 231.
            w9 = w1(PassCount2) + w2(PassCount2) + w3(PassCount2) + w4(PassCount2) + w5(PassCount2) - PrintWidth
            w4(PassCount2) = w4(PassCount2) - w9


        Next

        'count how many Strings did not fit
        SpaceHCounter4 = 0

        'shorten the words to the column width
        For PassCount2 = 1 To sessions
            ' Each column's words are passed to ShortendWord2 with that column's width, measured
            ' in fontSectionHeading.
            For Session2 = 1 To Comp.NumRaces(PassCount2)
                For i = 1 To astartWordsY2(PassCount2, Session2)
                    ShortendWord2(acWord, fontSectionHeading, astartWordsY2, w2(PassCount2))
                Next
            Next
        Next
        For PassCount2 = 1 To sessions
            For Session2 = 1 To Comp.NumRaces(PassCount2)
                For i = 1 To astartWordsY3(PassCount2, Session2)
                    ShortendWord2(acC1, fontSectionHeading, astartWordsY3, w3(PassCount2))
                Next
            Next
        Next
        For PassCount2 = 1 To sessions
            For Session2 = 1 To Comp.NumRaces(PassCount2)
                For i = 1 To astartWordsY4(PassCount2, Session2)
                    ShortendWord2(ac2, fontSectionHeading, astartWordsY4, w4(PassCount2))
                Next
            Next
        Next
        For PassCount2 = 1 To sessions
            For Session2 = 1 To Comp.NumRaces(PassCount2)
                For i = 1 To astartWordsY5(PassCount2, Session2)
                    ShortendWord2(acERT, fontSectionHeading, astartWordsY5, w5(PassCount2))
                Next
            Next
        Next


        'Number of Races on one Page

        Dim MaxRaceOnPage As Integer = 10

        'scan the pages
        For PassCount = 1 To Comp.LastFinal

            ' Sessions with up to MaxRaceOnPage (10) races get one page. Larger ones get two
            ' pages: races 1–10, then 11 through the last race.
            If Comp.NumRaces(PassCount) <= MaxRaceOnPage Then
                r = 1
            Else
                r = 2
            End If

            For i = 1 To r

                'start and end point of the round
                If r = 1 And i = 1 Then
                    PassCount5 = 1
                    PassCount6 = Comp.NumRaces(PassCount)
                End If

                If r = 2 And i = 1 Then
                    PassCount5 = 1
                    PassCount6 = MaxRaceOnPage
                End If

                If r = 2 And i = 2 Then
                    ' The second page starts at 11, which equals MaxRaceOnPage + 1.
                    PassCount5 = 11
                    PassCount6 = Comp.NumRaces(PassCount)
                End If

                'page counter
                SpaceHCounter3 = SpaceHCounter3 + 1

                'the new pdf
                page_Equipment = pdfDoc.AddPage

                'increment number of Pages in Array
                ReDim Preserve gfx_Equipment(SpaceHCounter3)
                ' SpaceHCounter3 counts pages from 1. gfx_Equipment grows by one slot per page and
                ' keeps every page's graphics for the header pass after the loop.
                gfx_Equipment(SpaceHCounter3) = XGraphics.FromPdfPage(page_Equipment)

                xf = New XTextFormatter(gfx_Equipment(SpaceHCounter3))
                ' Cell text is centred horizontally within each rectangle.
                xf.Alignment = XParagraphAlignment.Center

                'definde the paper
                DefinePaper2(page_Equipment, "Portrait", cxPage, cyPage, paperMarginY, paperMarginX)

                ' width of the table
                PrintWidth = cxPage - 2 * spPaperMargin 'Width of Printable Area
                ' Each column's X position is the margin plus the widths of all columns to its
                ' left, in the order number, name, 1st rider, playing area, 2 yard line.
                y2 = spPaperMargin ' X  start position of the column
                y4 = spPaperMargin + w1(PassCount) 'X position of column
                y5 = spPaperMargin + w1(PassCount) + w2(PassCount) ' X  start position of the column
                y6 = spPaperMargin + w1(PassCount) + w2(PassCount) + w3(PassCount)  ' X  start position of the column
                y7 = spPaperMargin + w1(PassCount) + w2(PassCount) + w3(PassCount) + w4(PassCount) ' X  start position of the column


                'the title
                pagePosY = paperMarginY
                pagePosY += 5

                gfx_Equipment(SpaceHCounter3).DrawString(ValPrtTxt(Comp.SessionDesc(PassCount, False, False)), fontSectionHeadingPage, XBrushes.Black, y2, pagePosY, XStringFormats.TopLeft)

                pagePosY += FontSizeHeaderPage + 5

                ' Column titles are centred over columns three to five by adding half the column
                ' width to the column's X.
                gfx_Equipment(SpaceHCounter3).DrawString("1st. rider", fontSectionHeadingSmall, XBrushes.Black, y5 + w3(PassCount) / 2, pagePosY, XStringFormats.TopCenter)
                gfx_Equipment(SpaceHCounter3).DrawString("Playing Area", fontSectionHeadingSmall, XBrushes.Black, y6 + w4(PassCount) / 2, pagePosY, XStringFormats.TopCenter)
                gfx_Equipment(SpaceHCounter3).DrawString("2 yard line", fontSectionHeadingSmall, XBrushes.Black, y7 + w5(PassCount) / 2, pagePosY, XStringFormats.TopCenter)


                pagePosY += FontSizeHeaderSmall + 3


                'New Text of Columns
                '1. only Text
                For PassCount2 = PassCount5 To PassCount6

                    ' The row height is the largest text height of the five cells. This lets all
                    ' five boxes in a row share one height and bottom edge.
                    SpaceHCounter = 0

                    'height of box

                    SpaceHCounter4 = xFindTextSpaceHeight(acRN, astartWordsY1(PassCount, PassCount2), w1(PassCount), PassCount, PassCount2, fontSectionHeadingBig)
                    If SpaceHCounter4 > SpaceHCounter Then SpaceHCounter = SpaceHCounter4

                    SpaceHCounter4 = xFindTextSpaceHeight(acWord, astartWordsY2(PassCount, PassCount2), w2(PassCount), PassCount, PassCount2, fontSectionHeading)
                    If SpaceHCounter4 > SpaceHCounter Then SpaceHCounter = SpaceHCounter4

                    SpaceHCounter4 = xFindTextSpaceHeight(acC1, astartWordsY3(PassCount, PassCount2), w3(PassCount), PassCount, PassCount2, fontRaceLine)
                    If SpaceHCounter4 > SpaceHCounter Then SpaceHCounter = SpaceHCounter4

                    SpaceHCounter4 = xFindTextSpaceHeight(ac2, astartWordsY4(PassCount, PassCount2), w4(PassCount), PassCount, PassCount2, fontRaceLine)
                    If SpaceHCounter4 > SpaceHCounter Then SpaceHCounter = SpaceHCounter4

                    SpaceHCounter4 = xFindTextSpaceHeight(acERT, astartWordsY5(PassCount, PassCount2), w5(PassCount), PassCount, PassCount2, fontRaceLine)
                    If SpaceHCounter4 > SpaceHCounter Then SpaceHCounter = SpaceHCounter4

                    ' Borders are drawn even when a cell has no words. Text is drawn only when its
                    ' word count is above zero.
                    Dim rect2 As New PdfSharp.Drawing.XRect(y2, pagePosY, w1(PassCount), SpaceHCounter)
                    gfx_Equipment(SpaceHCounter3).DrawRectangle(penEquTable, rect2)
                    If astartWordsY1(PassCount, PassCount2) > 0 Then xf.DrawString(ValPrtTxt(CreateTextStringFromWordArray(acRN, PassCount, PassCount2, astartWordsY1)), fontSectionHeadingBig, XBrushes.Black, rect2, XStringFormats.TopLeft)

                    Dim rect4 As New PdfSharp.Drawing.XRect(y4, pagePosY, w2(PassCount), SpaceHCounter)
                    gfx_Equipment(SpaceHCounter3).DrawRectangle(penEquTable, rect4)
                    If astartWordsY2(PassCount, PassCount2) > 0 Then xf.DrawString(ValPrtTxt(CreateTextStringFromWordArray(acWord, PassCount, PassCount2, astartWordsY2)), fontSectionHeading, XBrushes.Black, rect4, XStringFormats.TopLeft)

                    Dim rect5 As New PdfSharp.Drawing.XRect(y5, pagePosY, w3(PassCount), SpaceHCounter)
                    gfx_Equipment(SpaceHCounter3).DrawRectangle(penEquTable, rect5)
                    If astartWordsY3(PassCount, PassCount2) > 0 Then xf.DrawString(ValPrtTxt(CreateTextStringFromWordArray(acC1, PassCount, PassCount2, astartWordsY3)), fontRaceLine, XBrushes.Black, rect5, XStringFormats.TopLeft)

                    Dim rect6 As New PdfSharp.Drawing.XRect(y6, pagePosY, w4(PassCount), SpaceHCounter)
                    gfx_Equipment(SpaceHCounter3).DrawRectangle(penEquTable, rect6)
                    If astartWordsY4(PassCount, PassCount2) > 0 Then xf.DrawString(ValPrtTxt(CreateTextStringFromWordArray(ac2, PassCount, PassCount2, astartWordsY4)), fontRaceLine, XBrushes.Black, rect6, XStringFormats.TopLeft)

                    Dim rect7 As New PdfSharp.Drawing.XRect(y7, pagePosY, w5(PassCount), SpaceHCounter)
                    gfx_Equipment(SpaceHCounter3).DrawRectangle(penEquTable, rect7)
                    If astartWordsY5(PassCount, PassCount2) > 0 Then xf.DrawString(ValPrtTxt(CreateTextStringFromWordArray(acERT, PassCount, PassCount2, astartWordsY5)), fontRaceLine, XBrushes.Black, rect7, XStringFormats.TopLeft)

                    ' The next row starts one unit below this row's bottom edge.
                    pagePosY = pagePosY + SpaceHCounter + 1

                Next

            Next

        Next

        'Write Header
        For pagePosY = 1 To SpaceHCounter3
            ' Headers and footers are drawn after every page exists, because the footer receives
            ' the total page count. pagePosY is reused here as the page index.
            WritePaperHeader5(gfx_Equipment(pagePosY), headerPage, True, True)
            WritePaperFooter2(gfx_Equipment(pagePosY), pagePosY, SpaceHCounter3, cxPage, cyPage)
        Next

        'Printing
        Try
            ' Save the document...
            Directory.CreateDirectory(spFullPrintFolderName)
            ' The file name is the print folder followed by headerPage and ".pdf". CreateDirectory
            ' does nothing when the folder already exists.
            spFullPrintName = spFullPrintFolderName & headerPage & ".pdf"

            pdfDoc.Save(spFullPrintName)

            DumpLogosToFile(headerPage)

            MsgBox("The " & headerPage & " has been printed to " & spFullPrintName, vbOKOnly)

        Catch exError As Exception
            ' Any failure while creating the folder, saving or dumping logos is shown as a message
            ' box instead of being raised.
            MsgBox(exError.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Prints the races, then uploads two texts as byte arrays: the competition info and the race
    ''' list. The PDF name and upload name are passed along with them.
    ''' </summary>
    Private Sub btn_UploadRaceList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UploadRaceList.Click


        Dim RegisterList() As Byte
        Dim RaceList() As Byte
        Dim Filename As String
        Dim UplFilename As String

        ' PrintRaces runs before the upload, with False as its only argument.
        PrintRaces(False)

        If Comp.NumSemiFinals > 0 Then
        End If

        ' Both texts are converted with String2ByteArray, because FtpUpload takes byte arrays.
        RegisterList = String2ByteArray(CreateWebCompInfo(1))

        'Create Race List
        RaceList = String2ByteArray(CreateWebRaceListV2)

        Filename = "Race List.pdf"

        UplFilename = "RaceList"
        ' The country, CompID, both byte arrays, "Race List.pdf" and "RaceList" are handed to
        ' FtpUpload together.
        FtpUpload(True, 1, GP_Country, CompID, RegisterList, RaceList, Filename, UplFilename)

    End Sub

    ''' <summary>
    ''' Builds the race list as one value per line: version, blank line, the four counts, race
    ''' counts per session, "Default", race counts for finals, session names, swap notes, race names
    ''' and tie-break races. For example, 2 sessions of 3 races and 1 final of 2 races give 2,0,1,0,
    ''' then 3,3, Default, 2.
    ''' </summary>
    Private Function CreateWebRaceListV2() As String


        Dim TextString As String
        Dim session, r As Integer

        TextString = ""

        'version
        TextString = sp_thisGP_VersionReleaseFix & vbNewLine

        TextString = TextString & vbNewLine

        '      NumSession
        TextString = TextString & Comp.NumSessions & vbNewLine
        '      NumSemiFinals
        TextString = TextString & Comp.NumSemiFinals & vbNewLine
        '      NumFinals
        TextString = TextString & Comp.NumFinals & vbNewLine
        '      NumTBRaces
        TextString = TextString & Comp.NumTBRaces & vbNewLine

        '      NumRaces in every session
        For session = 1 To Comp.NumSessions + Comp.NumSemiFinals
            ' Race counts for sessions and semifinals come before the "Default" line. Final counts
            ' follow it.
            TextString = TextString & Comp.NumRaces(session) & vbNewLine
        Next
        'default entrys
        TextString = TextString & "Default" & vbNewLine

        ' The finals occupy the session indexes right after the sessions and semifinals.
        For session = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            TextString = TextString & Comp.NumRaces(session) & vbNewLine
        Next
        '      Name of every Session
        For session = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            TextString = TextString & Comp.SessionDesc(session, False, True) & vbNewLine
        Next
        '      Swap Races in even Heats
        For session = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals

            ' A session with swapping gets one of two sentences, chosen by mode 1 or 2. A session
            ' without swapping gets an empty line.
            If Comp.SwapRacesInThisSession(session) = True Then
                If Comp.UseSwapRacesInEvenHeats = 1 Then
                    TextString = TextString & "First & Last Races are Swaped in every second Heat" & vbNewLine
                End If
                If Comp.UseSwapRacesInEvenHeats = 2 Then
                    TextString = TextString & "The Race Order is Reversed in every second Heat" & vbNewLine
                End If
            Else
                TextString = TextString & vbNewLine
            End If

        Next

        '      All Races, main run
        For session = 1 To Comp.NumSessions + Comp.NumSemiFinals
            For r = 1 To Comp.NumRaces(session)
                TextString = TextString & cbox_Race(session, r).Text & vbNewLine
            Next
        Next
        '      All Races, final run
        Dim Final As String
        For session = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For r = 1 To Comp.NumRaces(session)
                ' Final races marked A-final-only get a " (A only)" suffix on their name line.
                If Comp.AfinalOnly(session, r) Then
                    Final = " (A only)"
                Else
                    Final = ""
                End If
                TextString = TextString & cbox_Race(session, r).Text & Final & vbNewLine
            Next
        Next
        '      TieBreakRaces
        Select Case Comp.NumTBRaces
            ' Each tie-break race is written as a label line followed by the race's name. Counts
            ' other than 1, 2 or 3 add nothing.
            Case 1
                TextString = TextString & txtF02T370 & vbNewLine
                TextString = TextString & cbox_TieBreakRace(1).Text & vbNewLine
            Case 2
                TextString = TextString & txtF02T372 & vbNewLine
                TextString = TextString & cbox_TieBreakRace(1).Text & vbNewLine

                TextString = TextString & txtF02T375 & vbNewLine
                TextString = TextString & cbox_TieBreakRace(2).Text & vbNewLine
            Case 3
                TextString = TextString & txtF02T373 & vbNewLine
                TextString = TextString & cbox_TieBreakRace(1).Text & vbNewLine

                TextString = TextString & txtF02T374 & vbNewLine
                TextString = TextString & cbox_TieBreakRace(2).Text & vbNewLine

                TextString = TextString & txtF02T375 & vbNewLine
                TextString = TextString & cbox_TieBreakRace(3).Text & vbNewLine
        End Select


        Return TextString

    End Function

    Private Function CreateWebRaceList_OLD_v1() As String

    End Function

End Class
