' Builds three PDF reports from the competition's units (an additional-information sheet, a start
' list and a master list) and re-sorts the units alphabetically by name. Each report follows the
' same pattern. When a page-break flag is set it adds a page and its XGraphics, and it moves a
' running y position down the page as it draws. After all content is placed it goes back over
' every page to write the header and footer with the final page count, then saves to the print
' folder. DefinePaper2 supplies each new page's width, height, top position and bottom limit,
' which the layout code then reads.
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout
Imports PdfSharp.Pdf

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out one block per unit, in the order of Comp.AllUnitIDs. Each block has a gap of
    ''' lcTextHt, then the unit name in the large font, then a wrapped text box with that unit's
    ''' additional info. The unit name row has the same height in every block, and a block that
    ''' would cross the page's bottom limit is moved whole to a new page.
    ''' </summary>
    Private Sub btn_PrtAddInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_PrtAddInfo.Click
        'print horse info onto paper
        Dim lcHeaderCtrFontSize As Integer = 16
        ' Size of the wrapped info text; the unit name uses the larger lcHeaderCtrFontSize.
        Dim lcFontSize As Integer = 10
        Dim lcCurPageNum As Integer
        Dim lcPrtxHome As Integer
        Dim lcPrtyHome As Integer
        Dim lcPrtyLimit As Integer
        Dim lcPrtyPos As Integer
        Dim lcPrtHt As Integer
        Dim lcPrtWidth As Integer
        Dim lcHeaderCtrFont As XFont
        Dim lcFont As XFont
        Dim lcHdrString As String = "Additional Info"
        Dim lcRectCount As Integer
        Dim lcMeasuredStringSize As XSize
        Dim lcMeasuredHt As Integer
        Dim lcPxxHt As Integer
        Dim lcPxxString As String
        Dim lcPxxRectangle As XRect
        Dim opPen As XPen
        Dim lcNewPageFlag As Boolean
        Dim gr() As XGraphics
        Dim lcMarginWidth As Integer
        Dim lcTextHt As Integer
        Dim xx As XGraphics
        Dim lcMeasurePage As PdfPage
        Dim lcMeasurePDF As PdfDocument
        Dim lcNewPage As PdfPage
        Dim lcOpPDF As PdfDocument
        Dim lcNextHt As Integer
        Dim lcUnitNames() As String
        Dim x As Integer
        Dim y As Integer
        Dim lcSpacing As Integer

        ' Unit names are stored from index 1, so the array is sized to TotNumTPIs and slot 0 stays
        ' unused.
        ReDim lcUnitNames(Comp.TotNumTPIs)
        lcTextHt = 30
        y = 0
        lcSpacing = 3

        lcNewPageFlag = True
        lcOpPDF = New PdfDocument
        lcHeaderCtrFont = New XFont(spPaperFontName, lcHeaderCtrFontSize, XFontStyleEx.BoldItalic)
        lcFont = New XFont(spPaperFontName, lcFontSize, XFontStyleEx.BoldItalic)
        opPen = New XPen(XColors.Transparent, 1)

        ' Every branch fills the names in the same way. This assumes AllUnitIDs yields exactly
        ' TotNumTPIs IDs, and in the same order the second loop below walks them.
        x = 1
        Select Case Comp.Type
            Case "Ind"
                For Each UnitID As String In Comp.AllUnitIDs
                    lcUnitNames(x) = Comp.UnitName(UnitID)
                    x = x + 1
                Next
            Case "Pair"
                For Each UnitID As String In Comp.AllUnitIDs
                    lcUnitNames(x) = Comp.UnitName(UnitID)
                    x = x + 1
                Next
            Case "Team"
                For Each UnitID As String In Comp.AllUnitIDs
                    lcUnitNames(x) = Comp.UnitName(UnitID)
                    x = x + 1
                Next
        End Select

        ' Uses a throwaway document and page only to get an XGraphics for measuring; nothing drawn
        ' on it is saved.
        lcMeasurePDF = New PdfDocument
        lcMeasurePage = lcMeasurePDF.AddPage
        xx = XGraphics.FromPdfPage(lcMeasurePage)

        'define TPI header height
        For x = 1 To Comp.TotNumTPIs
            ' After this loop y holds the tallest measured unit name, so every name row reserves
            ' the same height. For example, names measuring 18 and 21 give y = 21.
            lcMeasuredStringSize = xx.MeasureString(lcUnitNames(x), lcHeaderCtrFont, XStringFormats.TopCenter)
            lcMeasuredHt = CInt(lcMeasuredStringSize.Height)
            If y < lcMeasuredHt Then y = lcMeasuredHt
        Next

        lcCurPageNum = 0
        lcPrtxHome = spPaperMargin
        ' Handed to FindPDFTextBoxInfo with each unit's text. Afterwards lcPxxHt is read as the
        ' text box height, used both for the rectangle and to advance the cursor.
        Dim lcTextCollection As New ArrayList
        ' x restarts at 1 so lcUnitNames(x) stays matched with the UnitID of this loop.
        x = 1
        For Each UnitID As String In Comp.AllUnitIDs
            Select Case Comp.Type
                Case "Ind"
                    lcPxxString = M4.RetrieveCRLFs(Comp.AddInfo(UnitID))
                Case "Pair"
                    lcPxxString = M4.RetrieveCRLFs(Comp.AddInfo(UnitID))
                Case "Team"
                    lcPxxString = M4.RetrieveCRLFs(Comp.AddInfo(UnitID))
            End Select
            ' The value 500 is the wrapping width passed in with the text and font.
            M4.FindPDFTextBoxInfo(lcPxxHt, lcTextCollection, lcPxxString, 500, lcFont)

            'manage page overflow.
            lcNextHt = lcPrtyPos + lcTextHt + y + lcSpacing + lcPxxHt
            If lcNextHt > lcPrtyLimit Then lcNewPageFlag = True

            ' The flag starts True, so the first unit always opens page 1 before lcPrtyLimit and
            ' lcPrtyPos have real values.
            If lcNewPageFlag = True Then
                lcNewPageFlag = False
                lcNewPage = lcOpPDF.AddPage
                DefinePaper2(lcNewPage, "Portrait", lcPrtWidth, lcPrtHt, lcPrtyHome, lcPrtyLimit)
                lcPrtyPos = lcPrtyHome
                lcCurPageNum = lcCurPageNum + 1
                ' gr grows by one entry per page and is indexed from 1 like the page numbers. Slot
                ' 0 is never assigned.
                ReDim Preserve gr(0 To lcCurPageNum)
                gr(lcCurPageNum) = XGraphics.FromPdfPage(lcNewPage)
                ' The box width is the page width less a margin on each side. It is recomputed per
                ' page from what DefinePaper2 returned.
                lcMarginWidth = lcPrtWidth - (2 * spPaperMargin)
            End If

            lcPrtyPos = lcPrtyPos + lcTextHt

            'print team number
            gr(lcCurPageNum).DrawString(M4.ValPrtTxt(lcUnitNames(x)), lcHeaderCtrFont, XBrushes.Black, lcPrtxHome, lcPrtyPos, XStringFormats.TopLeft)

            lcPrtyPos = lcPrtyPos + y + lcSpacing

            ' Drawn with a transparent pen, so the rectangle only marks out the area; the visible
            ' output is the text XTextFormatter wraps inside it.
            lcPxxRectangle = New XRect(lcPrtxHome, lcPrtyPos, lcMarginWidth, lcPxxHt)
            gr(lcCurPageNum).DrawRectangle(opPen, lcPxxRectangle)
            Dim tf As New XTextFormatter(gr(lcCurPageNum))
            ' An empty entry prints a placeholder instead of a blank box.
            If lcPxxString = "" Then lcPxxString = "No info specified..."
            tf.DrawString(M4.ValPrtTxt(lcPxxString), lcFont, XBrushes.Black, lcPxxRectangle, XStringFormats.TopLeft)

            lcPrtyPos = lcPrtyPos + lcPxxHt
            x = x + 1
        Next

        ' Headers and footers are written only after layout, because the footer needs the total
        ' page count, which is known only once every unit has been placed.
        lcRectCount = lcCurPageNum
        For lcCurPageNum = 1 To lcRectCount
            Call M4.WritePaperHeader5(gr(lcCurPageNum), lcHdrString, True, True)
            Call M4.WritePaperFooter2(gr(lcCurPageNum), lcCurPageNum, lcRectCount, lcPrtWidth, lcPrtHt)
        Next lcCurPageNum

        Try
            ' CreateDirectory does nothing if the folder already exists. The file name is plain
            ' concatenation, so spFullPrintFolderName must already end with a path separator.
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            spFullPrintName = spFullPrintFolderName & lcHdrString & ".pdf"
            lcOpPDF.Save(spFullPrintName)
            Call M4.DumpLogosToFile(lcHdrString)

            MsgBox("The " & lcHdrString & " has been printed to " & spFullPrintName)
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try


        ' Returns focus to the button of the unit that was on display before printing.
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

    ''' <summary>
    ''' Prints every rider of every unit as a two-line entry. The first line holds the start number,
    ''' rider and pony; the second holds club and pony details. Each page opens with a host, branch,
    ''' type, event and class block. The report is refused unless rider start numbers are in use.
    ''' </summary>
    Private Sub btn_PrintStartList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_PrintStartList.Click
        'print horse info onto paper
        Dim lcSeqXPos As Integer 'x coordinate to start printing TPI sequence number on the TPI Line
        Dim lcRiderNameXPos As Integer 'x coordinate to start printing Rider Name on the TPI Line
        Dim lcPonyNameXPos As Integer 'x coordinate to start printing Pony Name on the TPI Line
        Dim lcTypeXPos As Integer
        Dim lcLicenceXPos As Integer
        Dim lcHdrBranchXPos As Integer
        Dim lcHdrTypeXPos As Integer
        Dim lcHdrEventXPos As Integer
        Dim lcHdrClassXPos As Integer
        Dim lcCurPageNum As Integer
        Dim lcPrtxHome As Integer
        Dim lcPrtyHome As Integer
        Dim lcPrtyLimit As Integer
        Dim lcPrtyPos As Integer
        Dim lcPrtHt As Integer
        Dim lcPrtWidth As Integer
        Dim lcF1 As XFont
        Dim lcF2 As XFont
        Dim lcF3 As XFont
        Dim lcF4 As XFont
        Dim lcF1Size As Integer
        Dim lcF2Size As Integer
        Dim lcF3Size As Integer
        Dim lcF4Size As Integer
        Dim lcF1Ht As Integer
        Dim lcF2Ht As Integer
        Dim lcF3Ht As Integer
        Dim lcF4Ht As Integer
        Dim lcHdr As String = "Start List"
        Dim lcColumnCount As Integer
        Dim lcSpacing As Integer
        Dim gr() As XGraphics
        Dim lcHdrDetailRowHeight As Integer
        Dim lcNewPageFlag As Boolean
        Dim lcNewPage As PdfPage
        Dim lcOpPDF As PdfDocument

        lcCurPageNum = 0
        lcPrtxHome = spPaperMargin
        ' Fixed x columns of the page header block, shared by the label row and the value row
        ' beneath it.
        lcHdrBranchXPos = 150
        lcHdrTypeXPos = 270
        lcHdrEventXPos = 360
        lcHdrClassXPos = 480

        'nominal xpositions for print elements.
        lcSeqXPos = spPaperMargin
        ' The first-line columns for rider and pony, and the second-line columns for club and pony
        ' details, are independent. That is why lcTypeXPos (80) sits left of lcPonyNameXPos (250).
        lcRiderNameXPos = 60
        lcPonyNameXPos = 250
        lcTypeXPos = 80
        lcLicenceXPos = 250

        lcSpacing = 4

        lcF1Size = 14
        lcF2Size = 12
        lcF3Size = 12
        lcF4Size = 10

        lcOpPDF = New PdfDocument
        lcF1 = New XFont(spPaperFontName, lcF1Size, XFontStyleEx.BoldItalic)
        lcF2 = New XFont(spPaperFontName, lcF2Size, XFontStyleEx.Italic)
        lcF3 = New XFont(spPaperFontName, lcF3Size, XFontStyleEx.BoldItalic)
        lcF4 = New XFont(spPaperFontName, lcF4Size, XFontStyleEx.Italic)

        Dim lcRowCount As Integer
        ' Checked before any page is made, so a refused print creates no document and no file.
        If Comp.UseRiderStartNumbers = False Then
            Dim lcCaption As String = "Rider Start Numbers not Found"
            Dim lcLine1 As String = "This Print requires that the Rider Start Numbers have been configured." & ControlChars.CrLf & ControlChars.CrLf
            Dim lcLine2 As String = "Please Enable and Configure the Rider Start Numbers using the CheckBox labled 'Use Rider Start Numbers'." & ControlChars.CrLf & ControlChars.CrLf
            Dim lcLine3 As String = "Then Reprint the Start List."
            MessageBox.Show(lcLine1 & lcLine2 & lcLine3, lcCaption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If


        lcNewPageFlag = True
        For Each UnitId As String In Comp.AllUnitIDs
            ' Rows run from 1 to NumRidersInUnit for each unit. Each unit is assumed to have the
            ' same number of riders.
            For lcRowCount = 1 To Comp.NumRidersInUnit
                If lcNewPageFlag = True Then
                    lcNewPageFlag = False
                    lcNewPage = lcOpPDF.AddPage
                    DefinePaper2(lcNewPage, "Portrait", lcPrtWidth, lcPrtHt, lcPrtyHome, lcPrtyLimit)
                    lcPrtyPos = lcPrtyHome
                    lcCurPageNum = lcCurPageNum + 1

                    ReDim Preserve gr(0 To lcCurPageNum)
                    gr(lcCurPageNum) = XGraphics.FromPdfPage(lcNewPage)
                    ' A fixed 10-point gap below the page top before the header block.
                    lcPrtyPos = lcPrtyPos + 10

                    ' Font heights are measured once, on the first page, from a sample string, and
                    ' reused on later pages. Converting the measured Double heights to Integer
                    ' rounds them.
                    If lcCurPageNum = 1 Then
                        'some ways to get the height of text.
                        lcF1Ht = gr(1).MeasureString("QWERTY", lcF1).Height
                        lcF2Ht = gr(1).MeasureString("QWERTY", lcF2).Height
                        lcF3Ht = gr(1).MeasureString("QWERTY", lcF3).Height
                        lcF4Ht = gr(1).MeasureString("QWERTY", lcF4).Height

                        ' Height of one complete rider entry, used below to look ahead before
                        ' starting another.
                        lcHdrDetailRowHeight = lcF3Ht + lcF4Ht + lcSpacing
                    End If

                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt("Host"), lcF1, XBrushes.Black, lcPrtxHome, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt("Branch"), lcF1, XBrushes.Black, lcHdrBranchXPos, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt("Type"), lcF1, XBrushes.Black, lcHdrTypeXPos, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt("Event"), lcF1, XBrushes.Black, lcHdrEventXPos, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt("Class"), lcF1, XBrushes.Black, lcHdrClassXPos, lcPrtyPos, XStringFormats.TopLeft)

                    lcPrtyPos = lcPrtyPos + lcF1Ht

                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt(Comp.HostName), lcF2, XBrushes.Black, lcPrtxHome, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt("Mounted Games"), lcF2, XBrushes.Black, lcHdrBranchXPos, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt(Comp.DisplayTypeAsText(False)), lcF2, XBrushes.Black, lcHdrTypeXPos, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt(Comp.EventLevel), lcF2, XBrushes.Black, lcHdrEventXPos, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt(Comp.ClassLevel), lcF2, XBrushes.Black, lcHdrClassXPos, lcPrtyPos, XStringFormats.TopLeft)

                    ' Extra 15 points separate the header block from the first rider entry.
                    lcPrtyPos = lcPrtyPos + lcF2Ht + 15
                End If
                ' Drawn TopCenter at the margin, so the number and its ")" are centred on the
                ' margin line rather than starting there.
                gr(lcCurPageNum).DrawString(M4.ValPrtTxt(Comp.RiderStartNumber(UnitId, lcRowCount) & ")"), lcF3, XBrushes.Black, lcSeqXPos, lcPrtyPos, XStringFormats.TopCenter)
                gr(lcCurPageNum).DrawString(M4.ValPrtTxt(Comp.RiderName(UnitId, lcRowCount)), lcF3, XBrushes.Black, lcRiderNameXPos, lcPrtyPos, XStringFormats.TopLeft)
                gr(lcCurPageNum).DrawString(M4.ValPrtTxt(Comp.PonyName(UnitId, lcRowCount)), lcF3, XBrushes.Black, lcPonyNameXPos, lcPrtyPos, XStringFormats.TopLeft)
                lcPrtyPos = lcPrtyPos + lcF3Ht

                gr(lcCurPageNum).DrawString(M4.ValPrtTxt(Comp.RiderClub(UnitId, lcRowCount)), lcF4, XBrushes.Black, lcTypeXPos, lcPrtyPos, XStringFormats.TopLeft)
                ' Sex, licence, age and owner are joined with " / "; an empty value still leaves
                ' its separators in place.
                Dim lcStrg1 As String = Comp.PonySex(UnitId, lcRowCount) & " / " &
                Comp.PonyLicence(UnitId, lcRowCount) & " / " &
                Comp.PonyAge(UnitId, lcRowCount) & " / " &
                Comp.PonyOwner(UnitId, lcRowCount)
                gr(lcCurPageNum).DrawString(M4.ValPrtTxt(lcStrg1), lcF4, XBrushes.Black, lcLicenceXPos, lcPrtyPos, XStringFormats.TopLeft)
                lcPrtyPos = lcPrtyPos + lcF4Ht + lcSpacing

                ' Looks ahead: if one more full entry would cross the bottom limit, the next rider
                ' starts a new page. For example, with position 760, entry height 30 and limit
                ' 780, 790 > 780 breaks the page. The break happens only when another row follows,
                ' so no empty trailing page is added.
                If lcPrtyPos + lcHdrDetailRowHeight > lcPrtyLimit Then lcNewPageFlag = True
            Next
        Next

        ' Despite its name, lcColumnCount holds the total page count passed to every footer.
        lcColumnCount = lcCurPageNum
        For lcCurPageNum = 1 To lcColumnCount
            Call M4.WritePaperHeader5(gr(lcCurPageNum), lcHdr, True, True)
            Call M4.WritePaperFooter2(gr(lcCurPageNum), lcCurPageNum, lcColumnCount, lcPrtWidth, lcPrtHt)
        Next lcCurPageNum

        Try
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            spFullPrintName = spFullPrintFolderName & lcHdr & ".pdf"
            lcOpPDF.Save(spFullPrintName)
            Call M4.DumpLogosToFile(lcHdr)
            MsgBox("The " & lcHdr & " has been printed to " & spFullPrintName)
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try


        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

    ''' <summary>
    ''' Same paging and header block as the start list, but each entry leads with the pony. The pony
    ''' name is at the margin with rider, licence and club at x 200 on the first line, and the
    ''' pony's sex, licence, age and owner sit beneath at the same x. No start numbers are needed.
    ''' </summary>
    Private Sub btn_PrintMasterList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_PrintMasterList.Click
        'print horse info onto paper
        Dim lcSeqXPos As Integer 'x coordinate to start printing the Pony Name on the TPI Line
        Dim lcRiderNameXPos As Integer 'x coordinate to start printing Rider Name on the TPI Line
        Dim lcPonyNameXPos As Integer 'x coordinate to start printing the Pony details on the TPI Line
        Dim lcHdrBranchXPos As Integer
        Dim lcHdrTypeXPos As Integer
        Dim lcHdrEventXPos As Integer
        Dim lcHdrClassXPos As Integer
        Dim lcCurPageNum As Integer
        Dim lcPrtxHome As Integer
        Dim lcPrtyHome As Integer
        Dim lcPrtyLimit As Integer
        Dim lcPrtyPos As Integer
        Dim lcPrtHt As Integer
        Dim lcPrtWidth As Integer
        Dim lcF1 As XFont
        Dim lcF2 As XFont
        Dim lcF3 As XFont
        Dim lcF4 As XFont
        Dim lcF1Size As Integer
        Dim lcF2Size As Integer
        Dim lcF3Size As Integer
        Dim lcF4Size As Integer
        Dim lcF1Ht As Integer
        Dim lcF2Ht As Integer
        Dim lcF3Ht As Integer
        Dim lcF4Ht As Integer
        Dim lcHdr As String = "Master List"
        Dim lcColumnCount As Integer
        Dim lcSpacing As Integer
        Dim gr() As XGraphics
        Dim lcHdrDetailRowHeight As Integer
        Dim lcNewPageFlag As Boolean
        Dim lcNewPage As PdfPage
        Dim lcOpPDF As PdfDocument

        lcCurPageNum = 0
        lcPrtxHome = spPaperMargin
        lcHdrBranchXPos = 150
        lcHdrTypeXPos = 270
        lcHdrEventXPos = 360
        lcHdrClassXPos = 480

        'nominal xpositions for print elements.
        lcSeqXPos = spPaperMargin
        ' The rider text and the pony details line share one column, so the two lines of an entry
        ' align.
        lcRiderNameXPos = 200
        lcPonyNameXPos = lcRiderNameXPos

        lcF1Size = 14
        lcF2Size = 12
        lcF3Size = 12
        lcF4Size = 10

        lcOpPDF = New PdfDocument
        lcF1 = New XFont(spPaperFontName, lcF1Size, XFontStyleEx.BoldItalic)
        lcF2 = New XFont(spPaperFontName, lcF2Size, XFontStyleEx.Italic)
        lcF3 = New XFont(spPaperFontName, lcF3Size, XFontStyleEx.BoldItalic)
        lcF4 = New XFont(spPaperFontName, lcF4Size, XFontStyleEx.Italic)

        lcSpacing = 4

        Dim lcRowCount As Integer
        lcNewPageFlag = True
        For Each UnitId As String In Comp.AllUnitIDs
            ' Uses the same per-unit rider count as the start list, taken from
            ' Comp.NumRidersInUnit.
            For lcRowCount = 1 To Comp.NumRidersInUnit
                If lcNewPageFlag = True Then
                    lcNewPageFlag = False
                    lcNewPage = lcOpPDF.AddPage
                    DefinePaper2(lcNewPage, "Portrait", lcPrtWidth, lcPrtHt, lcPrtyHome, lcPrtyLimit)
                    lcPrtyPos = lcPrtyHome
                    lcCurPageNum = lcCurPageNum + 1

                    ReDim Preserve gr(0 To lcCurPageNum)
                    gr(lcCurPageNum) = XGraphics.FromPdfPage(lcNewPage)
                    lcPrtyPos = lcPrtyPos + 10

                    If lcCurPageNum = 1 Then
                        'some ways to get the height of text.
                        lcF1Ht = gr(1).MeasureString("QWERTY", lcF1).Height
                        lcF2Ht = gr(1).MeasureString("QWERTY", lcF2).Height
                        lcF3Ht = gr(1).MeasureString("QWERTY", lcF3).Height
                        lcF4Ht = gr(1).MeasureString("QWERTY", lcF4).Height

                        lcHdrDetailRowHeight = lcF3Ht + lcF4Ht + lcSpacing
                    End If

                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt("Host"), lcF1, XBrushes.Black, lcPrtxHome, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt("Branch"), lcF1, XBrushes.Black, lcHdrBranchXPos, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt("Type"), lcF1, XBrushes.Black, lcHdrTypeXPos, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt("Event"), lcF1, XBrushes.Black, lcHdrEventXPos, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt("Class"), lcF1, XBrushes.Black, lcHdrClassXPos, lcPrtyPos, XStringFormats.TopLeft)

                    lcPrtyPos = lcPrtyPos + lcF1Ht

                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt(Comp.HostName), lcF2, XBrushes.Black, lcPrtxHome, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt("Mounted Games"), lcF2, XBrushes.Black, lcHdrBranchXPos, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt(Comp.DisplayTypeAsText(False)), lcF2, XBrushes.Black, lcHdrTypeXPos, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt(Comp.EventLevel), lcF2, XBrushes.Black, lcHdrEventXPos, lcPrtyPos, XStringFormats.TopLeft)
                    gr(lcCurPageNum).DrawString(M4.ValPrtTxt(Comp.ClassLevel), lcF2, XBrushes.Black, lcHdrClassXPos, lcPrtyPos, XStringFormats.TopLeft)

                    lcPrtyPos = lcPrtyPos + lcF2Ht + 15
                End If

                gr(lcCurPageNum).DrawString(M4.ValPrtTxt(Comp.PonyName(UnitId, lcRowCount)), lcF3, XBrushes.Black, lcSeqXPos, lcPrtyPos, XStringFormats.TopLeft)
                Dim lcStrg2 As String = Comp.RiderName(UnitId, lcRowCount) & " / " & Comp.RiderLicence(UnitId, lcRowCount) & " / " & Comp.RiderClub(UnitId, lcRowCount)
                gr(lcCurPageNum).DrawString(M4.ValPrtTxt(lcStrg2), lcF3, XBrushes.Black, lcRiderNameXPos, lcPrtyPos, XStringFormats.TopLeft)
                lcPrtyPos = lcPrtyPos + lcF3Ht
                Dim lcStrg3 As String = Comp.PonySex(UnitId, lcRowCount) & " / " & Comp.PonyLicence(UnitId, lcRowCount) & " / " & Comp.PonyAge(UnitId, lcRowCount) & " / " & Comp.PonyOwner(UnitId, lcRowCount)
                gr(lcCurPageNum).DrawString(M4.ValPrtTxt(lcStrg3), lcF4, XBrushes.Black, lcPonyNameXPos, lcPrtyPos, XStringFormats.TopLeft)
                lcPrtyPos = lcPrtyPos + lcF4Ht + lcSpacing

                ' Uses the same look-ahead page break as the start list, sized from the two fonts
                ' of one entry plus spacing.
                If lcPrtyPos + lcHdrDetailRowHeight > lcPrtyLimit Then lcNewPageFlag = True
            Next
        Next

        lcColumnCount = lcCurPageNum
        For lcCurPageNum = 1 To lcColumnCount
            Call M4.WritePaperHeader5(gr(lcCurPageNum), lcHdr, True, True)
            Call M4.WritePaperFooter2(gr(lcCurPageNum), lcCurPageNum, lcColumnCount, lcPrtWidth, lcPrtHt)
        Next lcCurPageNum

        Try
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            spFullPrintName = spFullPrintFolderName & lcHdr & ".pdf"
            lcOpPDF.Save(spFullPrintName)
            Call M4.DumpLogosToFile(lcHdr)
            MsgBox("The " & lcHdr & " has been printed to " & spFullPrintName)
        Catch Ex As Exception
            MsgBox(Ex.Message)
        End Try


        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

    Private Sub btn_Sort_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sort.Click
        ' Disabling the button means a sort runs once until other code enables it again.
        Call SortAll2()
        btn_Sort.Enabled = False
    End Sub

    ''' <summary>
    ''' Reorders Comp's units by name, case-insensitively, and keeps the unit that was displayed
    ''' still focused afterwards.
    ''' </summary>
    Private Sub SortAll2()
        ' With fewer than two units there is nothing to reorder and focus is left as is.
        If Comp.TotNumTPIs < 2 Then Exit Sub
        ' The displayed unit's ID is captured before the reorder, so it can be found again at its
        ' new index.
        Dim lcTeamID As String = Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)
        Dim lcSortDone As Boolean
        Dim lcTemp As String
        Dim lcHolder As String
        ' Parallel arrays: each name and its unit ID stay at the same index and are always swapped
        ' together.
        Dim lcTeamNumCollection(Comp.TotNumTPIs - 1) As String
        Dim lcTeamNameCollection(Comp.TotNumTPIs - 1) As String

        For x As Integer = 0 To Comp.TotNumTPIs - 1
            lcTeamNumCollection(x) = Comp.UnitIdFromIndex(x, 0)
            ' Upper-casing makes the comparison ignore case, so "alpha" sorts before "Bravo".
            lcTeamNameCollection(x) = Comp.UnitName(Comp.UnitIdFromIndex(x, 0)).ToUpper
        Next

        ' Bubble sort. Each pass swaps adjacent names that are out of order and repeats until a
        ' pass makes no swap. Equal names are never swapped, so ties keep their existing order.
        ' For example, ["BRAVO","ALPHA","CHARLIE"] needs one swap in the first pass and none in
        ' the second.
        Do Until lcSortDone = True
            lcSortDone = True
            For x As Integer = 0 To Comp.TotNumTPIs - 2
                If lcTeamNameCollection(x) > lcTeamNameCollection(x + 1) Then
                    lcSortDone = False
                    lcTemp = lcTeamNameCollection(x)
                    lcHolder = lcTeamNameCollection(x + 1)

                    lcTeamNameCollection(x) = lcHolder
                    lcTeamNameCollection(x + 1) = lcTemp

                    lcTemp = lcTeamNumCollection(x)
                    lcHolder = lcTeamNumCollection(x + 1)

                    lcTeamNumCollection(x) = lcHolder
                    lcTeamNumCollection(x + 1) = lcTemp
                End If
            Next
        Loop

        ' Hands the sorted ID order to Comp, which is why the index of the remembered unit must be
        ' looked up afresh on the next line.
        Comp.ResetUnitIDs(lcTeamNumCollection)
        btn_TpiNum(Comp.IndexFromUnitId(lcTeamID, 1)).Focus()
    End Sub

    ''' <summary>
    ''' Returns the first index, starting at 1, whose sp_xAction(1, index).Action is empty. Only
    ''' first index 1 is checked, so index 0 of the second dimension is never returned.
    ''' </summary>
    Private Function GetNewActionIndex() As Integer
        Dim lcX As Integer
        Dim lcFreeIndexFound As Boolean

        lcFreeIndexFound = False
        ' GetUpperBound(1) is the upper bound of the second dimension, the one that holds the
        ' slots.
        For lcX = 1 To sp_xAction.GetUpperBound(1)
            If sp_xAction(1, lcX).Action = "" Then
                GetNewActionIndex = lcX
                lcFreeIndexFound = True
                Exit Function
            End If
        Next
        ' Reached only when no empty slot exists, because a free slot returns early through Exit
        ' Function.
        If lcFreeIndexFound = False Then
            ' Returns one past the current upper bound after growing the array to hold it. ReDim
            ' Preserve may change only the last dimension, which is the one grown here. The new
            ' slot is returned without an Action being assigned.
            GetNewActionIndex = sp_xAction.GetUpperBound(1) + 1
            ReDim Preserve sp_xAction(1, GetNewActionIndex)
        End If
    End Function

    Private Sub CreateNationalityLabel(xPos As Integer, yPos As Integer, width As Integer, height As Integer, fontSize As Integer)

    End Sub

    Private Sub CreateNationalityTextBox(x As Integer, xPos As Integer, yPos As Integer, width As Integer)

    End Sub

    Private Sub CreateNationalFlagPictureBox(x As Integer, xPos As Integer, yPos As Integer, width As Integer, height As Integer)

    End Sub

    Private Sub frm_TPI_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel

    End Sub

End Class
