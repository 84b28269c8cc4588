' Turns the worker form's grid of team text boxes, indexed by session, heat and line, into output:
' a PDF of sessions, semi-finals or finals, plus a plain-text snapshot and a screen-coordinate
' dump that run only in auto-test mode. Print first reads how many lines each session and heat
' has. It then picks an orientation and column positions from the number of sessions and walks the
' heats top to bottom. Each line is drawn as a three-box row by PrintOneUnit, and AddNewPage
' starts a new page whenever SpaceForNextHeat says the next heat will not fit. Headers and footers
' are written only after every page exists, so the total page count is known. Panel handlers move
' the data panel above or below the control panel through ReConfigureFormPanels2, which also
' refreshes the coordinate dump.
Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes a fixed-width text picture of every team text box, one column per session with heats
    ''' stacked down the page. It does nothing outside auto-test mode, while this form is loading or
    ''' while the competition is closing.
    ''' </summary>
    Private Sub DumpListSnapShot()
        If Not tpAutoTest Then Exit Sub
        If sp_FormIsLoading(FormNum) = True Then Exit Sub
        If sp_CompIsClosing = True Then Exit Sub

        Dim F1 As System.IO.FileInfo
        Dim FlNameCounter As Integer
        Dim LineText As String
        Dim Str29Blank As String = "                              "
        Dim CCounter As Integer
        Dim RCounter As Integer
        Dim SesNum As Integer
        Dim ListName As String
        Dim FlName As String
        Dim NewFl As Boolean
        Try
            ' A failure to create the print folder is only shown in a message box, and the method
            ' carries on regardless.
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        NewFl = False
        FlNameCounter = 0
        ListName = ""
        FlName = ""
        ' ListName goes only into the file name and the first line of the file; any FormType other
        ' than AP or AR leaves it empty, giving names such as "DumpSnapShot () 1.txt".
        Select Case FormType
            Case "AP" : ListName = "Arena Party"
            Case "AR" : ListName = "Assistant Referees"
        End Select

' Tries numbered names until one does not exist, so earlier snapshots are kept: if files 1 and 2
' already exist, the counter stops at 3 and file 3 is written.
NewFileName:
        FlNameCounter = FlNameCounter + 1
        FlName = spFullPrintFolderName & "DumpSnapShot " & "(" & ListName & ")" & " " & CStr(FlNameCounter) & ".txt"
        F1 = New System.IO.FileInfo(FlName)
        If Not F1.Exists Then
            NewFl = True
        End If
        If NewFl = False Then GoTo NewFileName

        ' Using closes and flushes the writer even when a write throws part-way through.
        Using sw As IO.StreamWriter = New IO.StreamWriter(FlName)
            sw.WriteLine("This file containes a snapshot of the current " & ListName + " list.")
            sw.WriteLine()

            'First Line
            LineText = Nothing
            For SesNum = 1 To Comp.TotNumSessions
                ' Each entry is joined to the blank run and cut to 29 characters, then followed by
                ' one space, so every session sits in a fixed-width column on every row.
                LineText = LineText & Strings.Left("Session " & SesNum & Str29Blank, 29) & " "
            Next SesNum
            sw.WriteLine(LineText)
            sw.WriteLine()

            ' The heat loop runs to MaxNumHeats for every session, not to each session's own heat
            ' count, so every heat block has the same rows and missing boxes show as blanks.
            For RCounter = 1 To MaxNumHeats
                LineText = Nothing
                For SesNum = 1 To Comp.TotNumSessions
                    LineText = LineText & Strings.Left("Heat " & RCounter & Str29Blank, 29) & " "
                Next SesNum
                sw.WriteLine(LineText)

                ' wwNumCreatedTextBoxLines sets how many rows each heat block gets, and it is the
                ' same for every session.
                For CCounter = 1 To wwNumCreatedTextBoxLines
                    LineText = Nothing
                    For SesNum = 1 To Comp.TotNumSessions
                        ' A Nothing text box, a line that was never created for that session and
                        ' heat, prints as a blank cell so the columns stay aligned.
                        If Not tbox_Team(SesNum, RCounter, CCounter) Is Nothing Then
                            LineText = LineText & Strings.Left(tbox_Team(SesNum, RCounter, CCounter).Text & Str29Blank, 29) & " "
                        Else
                            LineText = LineText & Str29Blank & " "
                        End If
                    Next SesNum
                    sw.WriteLine(LineText)
                Next CCounter
                sw.WriteLine()
                sw.WriteLine()
            Next RCounter
        End Using
    End Sub


    ''' <summary>
    ''' Records the screen position of the centre of every team text box, one line per box, for use
    ''' by auto-testing. Output goes to a fixed file path, and StreamWriter replaces that file's
    ''' contents on each call.
    ''' </summary>
    Private Sub DumpControlCoordinates()
        If Not tpAutoTest Then Exit Sub

        Using objMyControlCoord As IO.StreamWriter = New IO.StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormWorker.txt")
            Dim PointL, PointT As Integer
            Dim LowPanelText As String
            Dim tmpLoc As Point
            Dim Session, Heat, Line As Integer
            ' Any exception, such as reading Width from a text box that was never created for a
            ' session and heat, stops the dump silently; the lines already written stay in the
            ' file.
            Try
                For Session = 1 To Comp.TotNumSessions()
                    For Heat = 1 To wwNumHeats(Session)
                        For Line = 1 To wwNumCreatedTextBoxLines
                            ' Half the width and height give the box's centre in its own client
                            ' coordinates, and PointToScreen turns that into absolute screen
                            ' pixels; for a 120 by 20 box the point is (60, 10) before conversion.
                            tmpLoc = New Point(tbox_Team(Session, Heat, Line).Width / 2, tbox_Team(Session, Heat, Line).Height / 2)
                            PointL = tbox_Team(Session, Heat, Line).PointToScreen(tmpLoc).X
                            PointT = tbox_Team(Session, Heat, Line).PointToScreen(tmpLoc).Y
                            ' The label is followed by a long run of spaces and then cut back to
                            ' 70 characters, so X always starts at character 71. X is padded to 10
                            ' characters, so Y starts at character 81.
                            LowPanelText = "tbox_Worker" & "(" & Session & "_" & Heat & "_" & Line & ")".PadRight(70, " ")
                            LowPanelText = Strings.Left(LowPanelText, 70) & CStr(PointL).PadRight(10, " ")
                            LowPanelText = Strings.Left(LowPanelText, 80) & CStr(PointT)
                            objMyControlCoord.WriteLine(LowPanelText)
                        Next Line
                    Next Heat
                Next Session
            Catch ex As Exception
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds the header, control and data panel layout through ReConfMainPanels2, keyed by the
    ''' form name plus FormType. NewFormDataStart is "High" or "Low" and sets where the data panel
    ''' goes, and the control button's tooltip is set to the matching message. The coordinate dump
    ''' is refreshed at the end because moving the panels moves every text box on screen.
    ''' </summary>
    Private Sub ReConfigureFormPanels2(ByVal FirstTime As Boolean, ByVal NewFormDataStart As String)
        ' Setting spSuppressRebuildOfPanels skips everything here, including the auto-test counter
        ' and the coordinate dump.
        If spSuppressRebuildOfPanels Then Exit Sub
        If tpAutoTest Then spFormPanelsResetCounter(FormNum) = spFormPanelsResetCounter(FormNum) + 1

        Dim tmpFormNumString As String
        tmpFormNumString = "frm_Worker" & FormType

        ReConfMainPanels2(tmpFormNumString, FirstTime, NewFormDataStart, Me, Me.pnl_FormHeader, Me.pnl_FormCtrl, Me.pnl_FormData)

        If NewFormDataStart = "High" Then
            ttip_CtrlButton.SetToolTip(Me.btn_Ctrl, ShowControlsMsgHigh())
        ElseIf NewFormDataStart = "Low" Then
            ttip_CtrlButton.SetToolTip(Me.btn_Ctrl, ShowControlsMsgLow())
        End If
        lbl_Session(1).Focus()
        DumpControlCoordinates()
    End Sub

    Private Sub frm_Worker_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If sp_CompIsClosing Then Exit Sub
        If sp_FormIsLoading(FormNum) Then Exit Sub
        If sp_ActiveFormNum <> FormNum Then Exit Sub

    End Sub

    '************************************************************************************************************************************************
    '************************************************************************************************************************************************
    '************************************************************************************************************************************************
    Private Sub btn_Ctrl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ctrl.Click
        ' A data panel lower on the form than the control panel is moved high, and otherwise it is
        ' moved low, so repeated clicks toggle between the two layouts.
        If pnl_FormData.Location.Y > Me.pnl_FormCtrl.Location.Y Then
            ReConfigureFormPanels2(False, "High")
        ElseIf pnl_FormData.Location.Y <= Me.pnl_FormCtrl.Location.Y Then
            ReConfigureFormPanels2(False, "Low")
        Else
            MsgBox("Internal Error in btn_Ctrl_Click")
        End If
    End Sub

    ''' <summary>
    ''' Clicking the header panel puts the data panel in its low position.
    ''' </summary>
    Private Sub pnl_FormHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnl_FormHeader.Click
        ReConfigureFormPanels2(False, "Low")
    End Sub

    ''' <summary>
    ''' Clicking the data panel puts it in its high position.
    ''' </summary>
    Private Sub pnl_FormData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnl_FormData.Click
        ReConfigureFormPanels2(False, "High")
    End Sub

    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' PageDown moves the data panel low and PageUp moves it high; SuppressKeyPress keeps the
        ' key from also acting on the focused control.
        If e.KeyCode = Keys.PageDown Then
            e.SuppressKeyPress = True
            ReConfigureFormPanels2(False, "Low")
        End If
        If e.KeyCode = Keys.PageUp Then
            e.SuppressKeyPress = True
            ReConfigureFormPanels2(False, "High")
        End If
    End Sub
    '************************************************************************************************************************************************
    '************************************************************************************************************************************************
    '************************************************************************************************************************************************

    Private Sub btn_PrintSessions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PrintSes.Click
        ' Print matches the strings "Sessions", "Semi-Finals" and "Finals" exactly, so these texts
        ' must stay in step with the checks there.
        Print("Sessions")
    End Sub

    Private Sub btn_PrintSemiFinals_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PrintSF.Click
        Print("Semi-Finals")
    End Sub

    Private Sub btn_PrintFinals_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PrintFin.Click
        Print("Finals")
    End Sub

    ''' <summary>
    ''' Builds and saves a PDF for one PrintType. Line counts for every session and heat are
    ''' gathered first. The chosen type then fixes the orientation, the x position of each column
    ''' and the widths of the three boxes in a row. Heats are drawn in order, with a page break
    ''' whenever the next heat may not fit. Hstart tracks the current y position, and PageNumber
    ''' counts pages from 1.
    ''' </summary>
    Private Sub Print(ByVal PrintType As String)
        Dim objMyPdfDoc As PdfSharp.Pdf.PdfDocument
        Dim PageNumber As Integer = 0
        Dim objPage As PdfSharp.Pdf.PdfPage
        Dim CurPage As PdfSharp.Pdf.PdfPage
        Dim gfx() As PdfSharp.Drawing.XGraphics
        Dim PaperWidth(), PaperHeight() As Integer
        Dim tmpPaperWidth, tmpPaperHeight As Integer
        Dim objMyFont As PdfSharp.Drawing.XFont
        Dim objMyBrush As PdfSharp.Drawing.XSolidBrush
        ' Each team row is FontSpace tall, two more than the font size, and the same value is the
        ' step between rows, so consecutive rows touch with no gap.
        Dim FontSize As Integer = 12
        Dim FontSpace As Integer = FontSize + 2
        Dim Hstart, PageBottom As Integer
        Dim ModemarginX As Integer = 300
        Dim Vstart As Integer = 200
        Dim RecHight As Integer
        Dim TxtWidthSession, TxtWidthHeat As Integer
        Dim ColumnToPrintTo As Integer
        Dim Session As Integer
        Dim NumLines(,) As Integer
        Dim NumHeats, NumHeatsSemiFinal, NumHeatsFinal As Integer
        Dim TxtBrushD, TxtBrushH, TxtBrushV As Integer
        Dim haScale, daScale, hbScale, vaScale As Double
        Dim objMyPen As PdfSharp.Drawing.XPen
        Dim PrintTitle As String
        Dim Orientation As String
        Dim NumSessionsToPrint As Integer
        Dim tmpColumnToPrintFrom(6) As Integer
        Dim LastPage As Integer
        Dim Line As Integer
        Dim Heat As Integer
        Dim RecWidth As Integer
        Dim HeatBottom As Integer

        ' Every regular session uses the heat count of spFirstSession. Semi-finals and finals take
        ' theirs from their first session and stay 0 when there are none, so their loops below do
        ' not run.
        NumHeats = wwNumHeats(spFirstSession)
        If Comp.NumSemiFinals > 0 Then NumHeatsSemiFinal = wwNumHeats(Comp.FirstSemiFinal)
        If Comp.NumFinals > 0 Then NumHeatsFinal = wwNumHeats(Comp.FirstFinal)
        RecHight = 20
        TxtWidthSession = 30
        TxtWidthHeat = 15
        objMyPdfDoc = New PdfSharp.Pdf.PdfDocument
        objMyFont = New PdfSharp.Drawing.XFont(spPaperFontName, FontSize, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
        objMyPen = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColors.Black)

        ' PrintTitle names both the saved PDF file and the header on every page, for example
        ' "Arena Party Semi-Finals".
        Select Case FormType
            Case "AP" : PrintTitle = "Arena Party"
            Case "AR" : PrintTitle = "Assistant Referees"
            Case Else
        End Select
        PrintTitle = PrintTitle & " " & PrintType

        objPage = New PdfSharp.Pdf.PdfPage
        ' haScale leaves 5% of each column as a gap before the next column. daScale, hbScale and
        ' vaScale split a row into text, middle and end boxes and add up to 1, so before rounding
        ' the three boxes fill RecWidth exactly.
        haScale = 0.95
        daScale = 0.65
        hbScale = 0.1
        vaScale = 0.25

        ' NumLines is indexed by session number across regular sessions, semi-finals and finals,
        ' so it is sized to the last final. Each entry is what LastLine returns for that session
        ' and heat, and it bounds both the drawing loops and the page-fit checks.
        ReDim NumLines(Comp.LastFinal, MaxNumHeats)
        For Session = 1 To Comp.NumSessions
            For Heat = 1 To NumHeats
                NumLines(Session, Heat) = LastLine("Ses", True, Session, Heat)
            Next Heat
        Next Session

        For Session = Comp.FirstSemiFinal To Comp.LastSemiFinal
            For Heat = 1 To NumHeatsSemiFinal
                NumLines(Session, Heat) = LastLine("SF", True, Session, Heat)
            Next Heat
        Next Session

        For Session = Comp.FirstFinal To Comp.LastFinal
            For Heat = 1 To NumHeatsFinal
                NumLines(Session, Heat) = LastLine("Fin", True, Session, Heat)
            Next Heat
        Next Session

        ' The session count picks the layout. One session is a column half the paper wide,
        ' starting a quarter of the way in. Two or three sessions split the width inside the
        ' margins into equal columns, and three go landscape. Four print as two portrait columns,
        ' with sessions 3 and 4 reusing the x positions of sessions 1 and 2 on later pages.
        If PrintType = "Sessions" Then
            Select Case Comp.NumSessions
                Case 1
                    NumSessionsToPrint = 1
                    Orientation = "Portrait"
                    ' DefinePaper2 is run on the scratch objPage only to learn the paper width for
                    ' the column maths before any real page exists; each real page is defined
                    ' again after AddNewPage.
                    DefinePaper2(objPage, Orientation, tmpPaperWidth, tmpPaperHeight, Hstart, PageBottom)
                    Hstart = Hstart + RecHight
                    tmpColumnToPrintFrom(1) = 0.25 * tmpPaperWidth
                    RecWidth = 0.5 * tmpPaperWidth
                    TxtBrushD = RecWidth * daScale
                    TxtBrushH = RecWidth * hbScale
                    TxtBrushV = RecWidth * vaScale

                Case 2
                    NumSessionsToPrint = 2
                    Orientation = "Portrait"
                    DefinePaper2(objPage, Orientation, tmpPaperWidth, tmpPaperHeight, Hstart, PageBottom)
                    Hstart = Hstart + RecHight
                    ' With a paper width of 600 and a margin of 50, each column is 250 wide and
                    ' the columns start at x = 50 and 300. RecWidth is 0.95 × 250 = 237.5, which
                    ' the Integer conversion rounds half-to-even to 238. That gives box widths of
                    ' 155, 24 and 60.
                    ColumnToPrintTo = (tmpPaperWidth - (2 * spPaperMargin)) / 2
                    tmpColumnToPrintFrom(1) = spPaperMargin
                    tmpColumnToPrintFrom(2) = spPaperMargin + 1 * ColumnToPrintTo
                    RecWidth = haScale * ColumnToPrintTo
                    TxtBrushD = RecWidth * daScale
                    TxtBrushH = RecWidth * hbScale
                    TxtBrushV = RecWidth * vaScale


                Case 3
                    NumSessionsToPrint = 3
                    Orientation = "Landscape"
                    DefinePaper2(objPage, Orientation, tmpPaperWidth, tmpPaperHeight, Hstart, PageBottom)
                    Hstart = Hstart + RecHight
                    ColumnToPrintTo = (tmpPaperWidth - (2 * spPaperMargin)) / 3
                    tmpColumnToPrintFrom(1) = spPaperMargin
                    tmpColumnToPrintFrom(2) = spPaperMargin + 1 * ColumnToPrintTo
                    tmpColumnToPrintFrom(3) = spPaperMargin + 2 * ColumnToPrintTo
                    RecWidth = haScale * ColumnToPrintTo
                    TxtBrushD = RecWidth * daScale
                    TxtBrushH = RecWidth * hbScale
                    TxtBrushV = RecWidth * vaScale


                Case 4
                    NumSessionsToPrint = 2
                    Orientation = "Portrait"
                    DefinePaper2(objPage, Orientation, tmpPaperWidth, tmpPaperHeight, Hstart, PageBottom)
                    Hstart = Hstart + RecHight
                    ColumnToPrintTo = (tmpPaperWidth - (2 * spPaperMargin)) / 2

                    tmpColumnToPrintFrom(1) = spPaperMargin
                    tmpColumnToPrintFrom(2) = spPaperMargin + 1 * ColumnToPrintTo

                    tmpColumnToPrintFrom(3) = spPaperMargin
                    tmpColumnToPrintFrom(4) = spPaperMargin + 1 * ColumnToPrintTo

                    RecWidth = haScale * ColumnToPrintTo
                    TxtBrushD = RecWidth * daScale
                    TxtBrushH = RecWidth * hbScale
                    TxtBrushV = RecWidth * vaScale

                Case Else
                    MsgBox("Invalid value for NumSessions: " & Comp.NumSessions & "!")
            End Select

            ' The first real page is added only now, after the layout values are known; its
            ' heading is tagged "p1" and takes the x positions of the first three columns.
            AddNewPage(objMyPdfDoc, CurPage, gfx, PaperWidth, PaperHeight, PageNumber)
            ReDim Preserve PaperHeight(PageNumber)
            ReDim Preserve PaperWidth(PageNumber)
            DefinePaper2(CurPage, Orientation, PaperWidth(PageNumber), PaperHeight(PageNumber), Hstart, PageBottom)
            Hstart = Hstart + RecHight
            PrintSessionHeading(gfx, TxtWidthSession, objMyBrush, PageNumber, Hstart, "p1", NumSessionsToPrint, tmpColumnToPrintFrom(1), tmpColumnToPrintFrom(2), tmpColumnToPrintFrom(3))

            For Heat = 1 To NumHeats

                PrintHeatHeading(gfx, TxtWidthHeat, objMyBrush, PageNumber, Hstart, "p1", Heat, NumSessionsToPrint, tmpColumnToPrintFrom(1), tmpColumnToPrintFrom(2), tmpColumnToPrintFrom(3), TxtBrushD, TxtBrushH)

                ' HeatBottom collects the lowest y reached by any session in this heat.
                HeatBottom = Hstart
                For Session = 1 To NumSessionsToPrint

                    ' Each session in a heat restarts at the same row so the sessions sit side by
                    ' side. The next heat starts one blank row below the longest session printed in
                    ' this heat.
                    Vstart = Hstart
                    For Line = 1 To NumLines(Session, Heat)
                        ' tbox_Team must hold a text box for every line up to NumLines.
                        ' PrintOneUnit takes the y position, then the row height, then this
                        ' session's column x and the three box widths.
                        PrintOneUnit(gfx(PageNumber), tbox_Team(Session, Heat, Line).Text, Vstart, FontSpace, tmpColumnToPrintFrom(Session), TxtBrushD, TxtBrushH, TxtBrushV)
                        Vstart = Vstart + FontSpace
                    Next Line
                    If Vstart > HeatBottom Then HeatBottom = Vstart
                Next Session

                ' One blank FontSpace row separates heats. The fit check sizes the next heat from
                ' spFirstSession's line count only: with Hstart 600, PageBottom 750 and 5 lines it
                ' needs 15 + 5 × 14 = 85 and fits, while 10 lines need 155 and force a new page.
                Hstart = HeatBottom + FontSpace
                If Heat < NumHeats Then
                    If SpaceForNextHeat(Hstart, PageBottom, TxtWidthHeat, NumLines(spFirstSession, Heat + 1), FontSpace) = False Then
                        ' On a new page, DefinePaper2 supplies the fresh Hstart and PageBottom,
                        ' and the session heading is repeated so the columns on every page are
                        ' labelled.
                        AddNewPage(objMyPdfDoc, CurPage, gfx, PaperWidth, PaperHeight, PageNumber)
                        DefinePaper2(CurPage, Orientation, PaperWidth(PageNumber), PaperHeight(PageNumber), Hstart, PageBottom)
                        Hstart = Hstart + RecHight
                        PrintSessionHeading(gfx, TxtWidthSession, objMyBrush, PageNumber, Hstart, "p1", NumSessionsToPrint, tmpColumnToPrintFrom(1), tmpColumnToPrintFrom(2), tmpColumnToPrintFrom(3))
                    End If
                End If

            Next Heat

            ' With four sessions, sessions 3 and 4 always start on a fresh page once sessions 1
            ' and 2 have finished all their heats. They use columns 3 and 4, which hold the same x
            ' values as columns 1 and 2, and their headings are tagged "p2".
            If Comp.NumSessions = 4 Then
                AddNewPage(objMyPdfDoc, CurPage, gfx, PaperWidth, PaperHeight, PageNumber)
                ReDim Preserve PaperHeight(PageNumber)
                ReDim Preserve PaperWidth(PageNumber)
                DefinePaper2(CurPage, Orientation, PaperWidth(PageNumber), PaperHeight(PageNumber), Hstart, PageBottom)
                Hstart = Hstart + RecHight
                PrintSessionHeading(gfx, TxtWidthSession, objMyBrush, PageNumber, Hstart, "p2", 0, tmpColumnToPrintFrom(3), tmpColumnToPrintFrom(4), 0)

                For Heat = 1 To NumHeats
                    PrintHeatHeading(gfx, TxtWidthHeat, objMyBrush, PageNumber, Hstart, "p2", Heat, NumSessionsToPrint, tmpColumnToPrintFrom(3), tmpColumnToPrintFrom(4), 0, TxtBrushD, TxtBrushH)

                    'we start with 3 because we here REPRINTING sesson 3 & 4 (at this POSTION i.e. on this page / col i.e. X-Axis)
                    HeatBottom = Hstart
                    For Session = 3 To Comp.NumSessions
                        Vstart = Hstart
                        For Line = 1 To NumLines(Session, Heat)
                            PrintOneUnit(gfx(PageNumber), tbox_Team(Session, Heat, Line).Text, Vstart, FontSpace, tmpColumnToPrintFrom(Session), TxtBrushD, TxtBrushH, TxtBrushV)
                            Vstart = Vstart + FontSpace
                        Next Line
                        If Vstart > HeatBottom Then HeatBottom = Vstart
                    Next Session

                    Hstart = HeatBottom + FontSpace
                    If Heat < NumHeats Then
                        If SpaceForNextHeat(Hstart, PageBottom, TxtWidthHeat, NumLines(spFirstSession, Heat + 1), FontSpace) = False Then
                            AddNewPage(objMyPdfDoc, CurPage, gfx, PaperWidth, PaperHeight, PageNumber)
                            DefinePaper2(CurPage, Orientation, PaperWidth(PageNumber), PaperHeight(PageNumber), Hstart, PageBottom)
                            Hstart = Hstart + RecHight
                            PrintSessionHeading(gfx, TxtWidthSession, objMyBrush, PageNumber, Hstart, "p2", 0, tmpColumnToPrintFrom(3), tmpColumnToPrintFrom(4), 0)
                        End If
                    End If
                Next Heat
            End If
        End If

        ' Semi-finals are laid out as a single centred portrait column. The x position is stored
        ' at the semi-final's own session index in tmpColumnToPrintFrom, so that index must stay
        ' within the array's bounds of 0 to 6.
        If PrintType = "Semi-Finals" Then
            If Comp.NumSemiFinals > 0 Then
                NumSessionsToPrint = 1
                Orientation = "Portrait"
                DefinePaper2(objPage, Orientation, tmpPaperWidth, tmpPaperHeight, Hstart, PageBottom)
                Hstart = Hstart + RecHight
                tmpColumnToPrintFrom(Comp.FirstSemiFinal) = 0.25 * tmpPaperWidth
                RecWidth = 0.5 * tmpPaperWidth
                TxtBrushD = RecWidth * daScale
                TxtBrushH = RecWidth * hbScale
                TxtBrushV = RecWidth * vaScale
                AddNewPage(objMyPdfDoc, CurPage, gfx, PaperWidth, PaperHeight, PageNumber)
                ReDim Preserve PaperHeight(PageNumber)
                ReDim Preserve PaperWidth(PageNumber)
                DefinePaper2(CurPage, Orientation, PaperWidth(PageNumber), PaperHeight(PageNumber), Hstart, PageBottom)
                Hstart = Hstart + RecHight
                PrintSessionHeading(gfx, TxtWidthSession, objMyBrush, PageNumber, Hstart, "p4", NumSessionsToPrint, tmpColumnToPrintFrom(Comp.FirstSemiFinal), tmpColumnToPrintFrom(Comp.LastSemiFinal), 0)

                For Heat = 1 To NumHeatsSemiFinal
                    PrintHeatHeading(gfx, TxtWidthHeat, objMyBrush, PageNumber, Hstart, "p4", Heat, NumSessionsToPrint, tmpColumnToPrintFrom(Comp.FirstSemiFinal), tmpColumnToPrintFrom(Comp.LastSemiFinal), 0, TxtBrushD, TxtBrushH)

                    For Session = Comp.FirstSemiFinal To Comp.LastSemiFinal
                        Vstart = Hstart
                        For Line = 1 To NumLines(Session, Heat)
                            PrintOneUnit(gfx(PageNumber), tbox_Team(Session, Heat, Line).Text, Vstart, FontSpace, tmpColumnToPrintFrom(Session), TxtBrushD, TxtBrushH, TxtBrushV)
                            Vstart = Vstart + FontSpace
                        Next Line
                    Next Session
                    ' The next semi-final heat starts one blank row below where the last
                    ' semi-final session in the loop ended.
                    Hstart = Vstart + FontSpace
                    If Heat < NumHeatsSemiFinal Then
                        'here we check if more room is available.
                        If SpaceForNextHeat(Hstart, PageBottom, TxtWidthHeat, NumLines(Comp.FirstSemiFinal, Heat + 1), FontSpace) = False Then
                            AddNewPage(objMyPdfDoc, CurPage, gfx, PaperWidth, PaperHeight, PageNumber)
                            DefinePaper2(CurPage, Orientation, PaperWidth(PageNumber), PaperHeight(PageNumber), Hstart, PageBottom)
                            Hstart = Hstart + RecHight
                            PrintSessionHeading(gfx, TxtWidthSession, objMyBrush, PageNumber, Hstart, "p4", NumSessionsToPrint, tmpColumnToPrintFrom(Comp.FirstSemiFinal), tmpColumnToPrintFrom(Comp.LastSemiFinal), 0)
                        End If
                    End If
                Next Heat
            End If
        End If

        If PrintType = "Finals" Then
            If Comp.NumFinals > 0 Then
                ' One final is centred like a single session, and two finals take two columns
                ' inside the margins, stored at the finals' own session indexes; any other count
                ' is only reported in a message box.
                Select Case Comp.NumFinals
                    Case 1
                        NumSessionsToPrint = 1
                        Orientation = "Portrait"
                        DefinePaper2(objPage, Orientation, tmpPaperWidth, tmpPaperHeight, Hstart, PageBottom)
                        Hstart = Hstart + RecHight
                        tmpColumnToPrintFrom(Comp.FirstFinal) = 0.25 * tmpPaperWidth
                        RecWidth = 0.5 * tmpPaperWidth
                        TxtBrushD = RecWidth * daScale
                        TxtBrushH = RecWidth * hbScale
                        TxtBrushV = RecWidth * vaScale

                    Case 2
                        NumSessionsToPrint = 2
                        Orientation = "Portrait"
                        DefinePaper2(objPage, Orientation, tmpPaperWidth, tmpPaperHeight, Hstart, PageBottom)
                        Hstart = Hstart + RecHight
                        ColumnToPrintTo = (tmpPaperWidth - (2 * spPaperMargin)) / 2

                        tmpColumnToPrintFrom(Comp.FirstFinal) = spPaperMargin
                        tmpColumnToPrintFrom(Comp.LastFinal) = spPaperMargin + 1 * ColumnToPrintTo

                        RecWidth = haScale * ColumnToPrintTo
                        TxtBrushD = RecWidth * daScale
                        TxtBrushH = RecWidth * hbScale
                        TxtBrushV = RecWidth * vaScale

                    Case Else
                        MsgBox("Invalid value for NumFinals: " & Comp.NumFinals & "!")
                End Select

                AddNewPage(objMyPdfDoc, CurPage, gfx, PaperWidth, PaperHeight, PageNumber)
                ReDim Preserve PaperHeight(PageNumber)
                ReDim Preserve PaperWidth(PageNumber)
                DefinePaper2(CurPage, Orientation, PaperWidth(PageNumber), PaperHeight(PageNumber), Hstart, PageBottom)
                Hstart = Hstart + RecHight
                PrintSessionHeading(gfx, TxtWidthSession, objMyBrush, PageNumber, Hstart, "p3", NumSessionsToPrint, tmpColumnToPrintFrom(Comp.FirstFinal), tmpColumnToPrintFrom(Comp.LastFinal), 0)

                For Heat = 1 To NumHeatsFinal
                    PrintHeatHeading(gfx, TxtWidthHeat, objMyBrush, PageNumber, Hstart, "p3", Heat, NumSessionsToPrint, tmpColumnToPrintFrom(Comp.FirstFinal), tmpColumnToPrintFrom(Comp.LastFinal), 0, TxtBrushD, TxtBrushH)

                    HeatBottom = Hstart
                    For Session = Comp.FirstFinal To Comp.LastFinal
                        Vstart = Hstart
                        For Line = 1 To NumLines(Session, Heat)
                            PrintOneUnit(gfx(PageNumber), tbox_Team(Session, Heat, Line).Text, Vstart, FontSpace, tmpColumnToPrintFrom(Session), TxtBrushD, TxtBrushH, TxtBrushV)
                            Vstart = Vstart + FontSpace
                        Next Line
                        If Vstart > HeatBottom Then HeatBottom = Vstart
                    Next Session
                    Hstart = HeatBottom + FontSpace
                    If Heat < NumHeatsFinal Then
                        'here we check if more room is available
                        If SpaceForNextHeat(Hstart, PageBottom, TxtWidthHeat, NumLines(Comp.FirstFinal, Heat + 1), FontSpace) = False Then
                            AddNewPage(objMyPdfDoc, CurPage, gfx, PaperWidth, PaperHeight, PageNumber)
                            DefinePaper2(CurPage, Orientation, PaperWidth(PageNumber), PaperHeight(PageNumber), Hstart, PageBottom)
                            Hstart = Hstart + RecHight
                            PrintSessionHeading(gfx, TxtWidthSession, objMyBrush, PageNumber, Hstart, "p3", NumSessionsToPrint, tmpColumnToPrintFrom(Comp.FirstFinal), tmpColumnToPrintFrom(Comp.LastFinal), 0)
                        End If
                    End If
                Next Heat
            End If
        End If

        ' The PageNumber variable stores the total no of pages in the document
        LastPage = PageNumber
        'Now we need to loop through each page in our document & add the header and footers. 
        For PageNumber = 1 To LastPage

            ' Headers and footers are written in a second pass because the footer needs LastPage,
            ' the total that is known only once every heat is placed. gfx, PaperWidth and
            ' PaperHeight are indexed from 1.
            WritePaperHeader5(gfx(PageNumber), PrintTitle, True, True)

            WritePaperFooter2(gfx(PageNumber), PageNumber, LastPage, PaperWidth(PageNumber), PaperHeight(PageNumber))

        Next PageNumber

        Try
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            ' The file is named after PrintTitle inside the print folder, so printing the same
            ' type again targets the same path. A failure to save or to dump the logos is shown in
            ' a message box in place of the success message.
            spFullPrintName = spFullPrintFolderName & PrintTitle & ".pdf"
            objMyPdfDoc.Save(spFullPrintName)  'View the file in any PDF Viewer or Web Browser. 
            DumpLogosToFile(PrintTitle)

            MsgBox("The " & PrintTitle & " has been printed to " & spFullPrintName)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        lbl_Session(1).Focus()
    End Sub


    ''' <summary>
    ''' Draws one team row as three adjacent boxes. Despite the parameter names, Hstart is the y
    ''' position, RecHight is the row height and Vstart is the x position. With x = 50 and widths
    ''' 155, 24 and 60, the boxes start at x = 50, 205 and 229.
    ''' </summary>
    Private Sub PrintOneUnit(ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal Team As String, ByVal Hstart As Integer, ByVal RecHight As Integer, ByVal Vstart As Integer, _
            ByVal RecWidth1 As Integer, ByVal RecWidth2 As Integer, ByVal RecWidth3 As Integer)
        'RecWidth1 holds text, 2 holds line, 3 holds X.  All vary acording to Session (overall COLUMN)
        Dim objMyPen As New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColors.Black)
        Dim objMyFont As New PdfSharp.Drawing.XFont(spPaperFontName, 12, PdfSharp.Drawing.XFontStyleEx.Italic)

        'draw the items (session 1)
        'draw the outer rectngle
        'draw the inner vertical line
        'draws the X

        Dim contentRect As New PdfSharp.Drawing.XRect(Vstart, Hstart, RecWidth1, RecHight)
        ' Create Textformatter 
        Dim tf As New PdfSharp.Drawing.Layout.XTextFormatter(gfx)

        gfx.DrawRectangle(objMyPen, contentRect)

        tf.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Left
        ' The team name is left-aligned inside the first box, with a leading space that keeps it
        ' off the box's left edge.
        tf.DrawString(" " & Team, objMyFont, PdfSharp.Drawing.XBrushes.Black, contentRect, PdfSharp.Drawing.XStringFormats.TopLeft)

        ' Each later box starts where the previous one ends, so x moves right by the widths
        ' already drawn.
        Vstart = Vstart + RecWidth1
        contentRect = New PdfSharp.Drawing.XRect(Vstart, Hstart, RecWidth2, RecHight)
        gfx.DrawRectangle(objMyPen, contentRect)

        Vstart = Vstart + RecWidth2
        contentRect = New PdfSharp.Drawing.XRect(Vstart, Hstart, RecWidth3, RecHight)
        gfx.DrawRectangle(objMyPen, contentRect)
    End Sub

    ''' <summary>
    ''' Tells whether a heat heading plus tmpNumLines rows fit between StartH and EndH. Print passes
    ''' the heading height as FontSpaceHeat and the row step as RecHight. A space left exactly equal
    ''' to the space needed still counts as fitting, and a start already past the bottom gives a
    ''' negative space left and so False.
    ''' </summary>
    Private Function SpaceForNextHeat(ByVal StartH As Integer, ByVal EndH As Integer, ByVal FontSpaceHeat As Integer, ByVal tmpNumLines As Integer, ByVal RecHight As Integer) As Boolean
        'How much space (hight only) left on the page?
        Dim tmpSpaceLeft As Integer = EndH - StartH
        Dim tmpSpaceNeeded As Integer = FontSpaceHeat + tmpNumLines * RecHight

        If tmpSpaceLeft >= tmpSpaceNeeded Then
            SpaceForNextHeat = True
        Else
            SpaceForNextHeat = False
        End If
    End Function

    ''' <summary>
    ''' Appends a page to the document, advances the 1-based PageNumber and grows gfx, PaperWidth
    ''' and PaperHeight so that index PageNumber exists, with gfx(PageNumber) drawing on the new
    ''' page. ReDim Preserve keeps the earlier entries, which lets the header and footer pass go
    ''' back over every earlier page.
    ''' </summary>
    Private Sub AddNewPage(ByVal PDFDoc As PdfSharp.Pdf.PdfDocument, ByRef Page As PdfSharp.Pdf.PdfPage, ByRef gfx() As PdfSharp.Drawing.XGraphics, _
            ByRef PaperWidth() As Integer, ByRef PaperHeight() As Integer, ByRef PageNumber As Integer)
        PageNumber = PageNumber + 1
        Page = PDFDoc.AddPage()
        ReDim Preserve gfx(PageNumber)
        gfx(PageNumber) = PdfSharp.Drawing.XGraphics.FromPdfPage(Page)
        ReDim Preserve PaperWidth(PageNumber)
        ReDim Preserve PaperHeight(PageNumber)
    End Sub


End Class
