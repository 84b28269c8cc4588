' Maintains a panel of numbered buttons, one per entry counted by comp.TotNumTPIs, and writes a
' PDF short list of those entries. CreateTpiButtonPanel grows the shared btn_TpiNum array, keeps
' slot 0 as a hidden button used only for measuring, and hides surplus buttons instead of removing
' them. RePos_FormDataButtonsPanel then wraps buttons 1 to TotNumTPIs into evenly filled rows,
' sizes the panel to fit, and calls RePos_FormDataInfoPanel to stack the info panel below it.
' Creation must run before layout, because layout reads btn_TpiNum(0) and btn_TpiNum(1).
' PrintShortNew pages the unit names with flag images into a PdfSharp document and saves it to the
' print folder.
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports System.IO

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ls, fl1 and fl2, like the numbered groups below, are fractions assigned in
    ''' FormDataInfoIndDefConstants.
    ''' </summary>
    Private ls As Single
    Private fl1 As Single
    Private fl2 As Single
    ''' <summary>
    ''' Each numbered group x, y, f, w holds a fraction set in FormDataInfoIndDefConstants; only
    ''' group 11 also has an h value.
    ''' </summary>
    Private x2 As Single
    Private y2 As Single
    Private f2 As Single
    Private w2 As Single
    Private x3 As Single
    Private y3 As Single
    Private f3 As Single
    Private w3 As Single
    Private x4 As Single
    Private y4 As Single
    Private f4 As Single
    Private w4 As Single
    Private x5 As Single
    Private y5 As Single
    Private f5 As Single
    Private w5 As Single
    Private x6 As Single
    Private y6 As Single
    Private f6 As Single
    Private w6 As Single
    Private x7 As Single
    Private y7 As Single
    Private f7 As Single
    Private w7 As Single
    Private x8 As Single
    Private y8 As Single
    Private f8 As Single
    Private w8 As Single
    Private x9 As Single
    Private y9 As Single
    Private f9 As Single
    Private w9 As Single
    Private x10 As Single
    Private y10 As Single
    Private f10 As Single
    Private w10 As Single
    Private x11 As Single
    Private y11 As Single
    Private f11 As Single
    Private w11 As Single
    Private h11 As Single

    ''' <summary>
    ''' Cleared by NotSupportedBringForwardMessage.
    ''' </summary>
    Private BringForward As Boolean

    ''' <summary>
    ''' Grows the button array the same way CreateTpiButtonPanel does, but it creates no slot 0
    ''' button and attaches no MouseClick handler. If the array is still Nothing and TotNumTPIs is
    ''' 0, the array stays Nothing.
    ''' </summary>
    Private Sub CreateTpiButtonPanel_WORKS()
        Dim OldNumTpis As Integer
        If IsNothing(btn_TpiNum) Then
            OldNumTpis = 0
        Else
            ' The array has upper bound N and so N+1 elements, and slot 0 is not a numbered
            ' button; subtracting 1 gives the count of existing numbered buttons.
            OldNumTpis = btn_TpiNum.Count - 1
        End If
        ' The array only grows. If the count drops from 5 to 3, it keeps its 6 slots and buttons 4
        ' and 5 are hidden by the last loop.
        If comp.TotNumTPIs > OldNumTpis Then
            ReDim Preserve btn_TpiNum(comp.TotNumTPIs)
        End If
        ' Only slots above the old count get new buttons, so existing buttons are not subscribed
        ' to the handlers a second time.
        For i = OldNumTpis + 1 To comp.TotNumTPIs
            btn_TpiNum(i) = New Button
            btn_TpiNum(i).Name = CStr(i)
            btn_TpiNum(i).Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
            btn_TpiNum(i).Text = CStr(i)
            btn_TpiNum(i).BackColor = Color.White
            btn_TpiNum(i).AutoSize = True
            btn_TpiNum(i).Visible = True
            AddHandler btn_TpiNum(i).GotFocus, AddressOf Handler_btn_TpiNum_GotFocus
            AddHandler btn_TpiNum(i).DoubleClick, AddressOf Handler_btn_TpiNum_DoubleClick
            AddHandler btn_TpiNum(i).MouseDown, AddressOf Handler_btn_TpiNum_RightClick
            pnl_FormDataButtons.Controls.Add(btn_TpiNum(i))
        Next i
        For i = comp.TotNumTPIs + 1 To OldNumTpis
            btn_TpiNum(i).Visible = False
        Next i
        pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle
        pnl_FormDataButtons.BackColor = spFormDataHeaderBackColour
    End Sub

    ''' <summary>
    ''' Shows a message box, then rebuilds from scratch. ReDim without Preserve discards the old
    ''' array, every child control of the panel is removed and disposed, and the new buttons get no
    ''' event handlers.
    ''' </summary>
    Private Sub CreateTpiButtonPanel_NEW()
        Dim y As Integer = 0
        Dim x As Integer = 10
        MsgBox("Do Not Use 3")
        ReDim btn_TpiNum(comp.TotNumTPIs)
        Dim ct As Control
        Dim ctx As Control
        Dim ctl As New ArrayList
        ' Children are copied to a separate list first, because removing them while enumerating
        ' the Controls collection would change the collection during the loop.
        For Each ct In pnl_FormDataButtons.Controls
            ctl.Add(ct)
        Next
        For Each ctx In ctl
            pnl_FormDataButtons.Controls.Remove(ctx)
            ctx.Dispose()
        Next

        pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle
        pnl_FormDataButtons.BackColor = spFormDataHeaderBackColour

        For i = 1 To comp.TotNumTPIs
            y = y + 10
            btn_TpiNum(i) = New Button
            btn_TpiNum(i).Name = CStr(i)
            btn_TpiNum(i).Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
            btn_TpiNum(i).Text = CStr(i)
            btn_TpiNum(i).BackColor = Color.White
            btn_TpiNum(i).AutoSize = True
            btn_TpiNum(i).Visible = True
            ' The horizontal coordinate comes from y, which grows by 10 per button, and the
            ' vertical one from x, fixed at 10. Button i therefore starts 10*i pixels across.
            btn_TpiNum(i).Location = New Point(y, x)
            pnl_FormDataButtons.Controls.Add(btn_TpiNum(i))
        Next
    End Sub

    ''' <summary>
    ''' Same rebuild as CreateTpiButtonPanel_NEW, including the message box, but each button also
    ''' gets MouseDown, GotFocus, KeyDown and LostFocus handlers.
    ''' </summary>
    Private Sub CreateTpiButtonPanel_OLD()
        Dim y As Integer = 0
        Dim x As Integer = 10
        MsgBox("Do not Use 4")
        ReDim btn_TpiNum(comp.TotNumTPIs)

        Dim ct As Control
        Dim ctx As Control
        Dim ctl As New ArrayList
        For Each ct In pnl_FormDataButtons.Controls
            ctl.Add(ct)
        Next
        For Each ctx In ctl
            pnl_FormDataButtons.Controls.Remove(ctx)
            ctx.Dispose()
        Next

        pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle
        pnl_FormDataButtons.BackColor = spFormDataHeaderBackColour

        For i = 1 To comp.TotNumTPIs
            y = y + 10
            btn_TpiNum(i) = New Button
            btn_TpiNum(i).Name = CStr(i)
            btn_TpiNum(i).Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
            btn_TpiNum(i).Text = CStr(i)
            btn_TpiNum(i).BackColor = Color.White
            btn_TpiNum(i).AutoSize = True
            btn_TpiNum(i).Visible = True
            btn_TpiNum(i).Location = New Point(y, x)
            AddHandler btn_TpiNum(i).MouseDown, AddressOf Handler_btn_TpiNum_RightClick
            AddHandler btn_TpiNum(i).GotFocus, AddressOf Handler_btn_TpiNum_GotFocus
            AddHandler btn_TpiNum(i).KeyDown, AddressOf Handler_btn_TpiNum_KeyDown
            AddHandler btn_TpiNum(i).LostFocus, AddressOf Handler_btn_TpiNum_LostFocus
            pnl_FormDataButtons.Controls.Add(btn_TpiNum(i))
        Next
    End Sub

    Private Sub CreateTpiButtonPanel()
        Dim OldNumTpis As Integer
        ' On the first call, slot 0 gets a button that is never added to the panel;
        ' RePos_FormDataButtonsPanel uses it to measure label width.
        If IsNothing(btn_TpiNum) Then
            OldNumTpis = 0
            ReDim btn_TpiNum(0)
            btn_TpiNum(0) = New Button
        Else
            OldNumTpis = btn_TpiNum.Count - 1
        End If
        If comp.TotNumTPIs > OldNumTpis Then
            ReDim Preserve btn_TpiNum(comp.TotNumTPIs)
        End If
        For i = OldNumTpis + 1 To comp.TotNumTPIs
            ' In auto-test mode, one log line is appended per created button, and the Using block
            ' closes the file each time.
            If tpAutoTest Then

                Using sw As New StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                    sw.WriteLine("Creating a new TPI button. Button # = " & i)
                End Using
            End If
            btn_TpiNum(i) = New Button
            btn_TpiNum(i).Name = CStr(i)
            btn_TpiNum(i).Font = New System.Drawing.Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
            btn_TpiNum(i).Text = CStr(i)
            btn_TpiNum(i).BackColor = Color.White
            btn_TpiNum(i).AutoSize = True
            btn_TpiNum(i).Visible = True
            AddHandler btn_TpiNum(i).GotFocus, AddressOf Handler_btn_TpiNum_GotFocus
            AddHandler btn_TpiNum(i).DoubleClick, AddressOf Handler_btn_TpiNum_DoubleClick
            AddHandler btn_TpiNum(i).MouseClick, AddressOf Handler_btn_TpiNum_MouseClick
            AddHandler btn_TpiNum(i).MouseDown, AddressOf Handler_btn_TpiNum_RightClick
            pnl_FormDataButtons.Controls.Add(btn_TpiNum(i))
        Next i
        ' Hidden buttons stay in the array. If the count grows back, the array size rather than
        ' the visible count decides what is created, so these buttons are not recreated and
        ' RePos_FormDataButtonsPanel makes them visible again.
        For i = comp.TotNumTPIs + 1 To OldNumTpis
            btn_TpiNum(i).Visible = False
        Next i
        pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle
        pnl_FormDataButtons.BackColor = spFormDataHeaderBackColour
    End Sub

    Private Sub RePos_FormDataButtonsPanel()


        If tpAutoTest Then

            Using sw As New StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                sw.WriteLine("Executing Sub: RePos_FormDataButtonsPanel")
            End Using
        End If

        Dim ButtonSetNumber As Integer
        Dim MaxWidth As Integer
        Dim w As Integer
        Dim x As Integer
        Dim y As Integer
        Dim y1 As Integer
        Dim y2 As Integer
        Dim m As Integer
        Dim n As Integer
        Dim b As Integer
        Dim NumSets As Integer
        Dim NumPerRow As Integer
        Dim TpisPerSet() As Integer
        Dim q As Integer
        Dim r As Integer
        Dim i As Integer

        'Button widths are computed from the Button in the first Set.  All following Sets are assumed to be the same size

        x = 0
        ' m is the left margin and the spacing term in the width formula, n is the vertical gap
        ' between rows, and y1 is the gap added after each button; m and y1 are both 10, so the
        ' width formula and the x advance agree.
        y = 10
        y1 = 10
        m = 10
        n = 5
        With pnl_FormDataButtons
            .Location = New Point(spPanelDataMargin, spPanelDataMargin)
            .Width = pnl_FormData.Width - 2 * spPanelDataMargin
            pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle
            If comp.TotNumTPIs > 0 Then
                w = pnl_FormDataButtons.Width
                ' The height of button 1 serves as the row height for every row.
                y2 = btn_TpiNum(1).Height
                ' Button 0 copies button 1's font and is measured with the text "88". That width
                ' becomes MaxWidth, the minimum slot used to decide how many buttons fit in a row.
                btn_TpiNum(0).Font = New System.Drawing.Font(btn_TpiNum(1).Font.FontFamily, btn_TpiNum(1).Font.Size, btn_TpiNum(1).Font.Style)
                btn_TpiNum(0).Text = "88"
                btn_TpiNum(0).AutoSize = True
                btn_TpiNum(0).Visible = False
                MaxWidth = ControlTextWidth(btn_TpiNum(0))
                NumPerRow = 0
                b = 0
                ' Counts slots of MaxWidth+m until their total reaches the panel width. For w=500
                ' and MaxWidth=30, b reaches 520 after 13 slots.
                Do Until b >= w
                    NumPerRow = NumPerRow + 1
                    b = b + MaxWidth + m
                Loop
                ' Backs off the slot that overshot: 520 > 500 gives 12 per row, which needs 480.
                ' An exact fit such as w=520 keeps all 13.
                If b > w AndAlso NumPerRow > 1 Then
                    NumPerRow = NumPerRow - 1
                End If
                ' NumPerRow is 0 only when the width is 0 or less. The sub then returns before
                ' sizing the panel or placing the info panel.
                If NumPerRow = 0 Then
                    Exit Sub
                End If
                ' Rows are counted first, and the per-row count is then spread evenly. For 25
                ' buttons and 12 per row: 3 rows, then ceil(25/3)=9 per row.
                NumSets = CInt(Math.Ceiling(comp.TotNumTPIs / NumPerRow))
                ReDim TpisPerSet(NumSets)
                NumPerRow = CInt(Math.Ceiling(comp.TotNumTPIs / NumSets))
                For i = 1 To NumSets - 1
                    TpisPerSet(i) = NumPerRow
                Next i
                ' The last row takes the remainder: 25 - 2*9 = 7, giving rows of 9, 9 and 7.
                TpisPerSet(NumSets) = comp.TotNumTPIs - (NumSets - 1) * NumPerRow
                q = 0
                For i = 1 To NumSets
                    ' Each row's buttons share the width left after the gaps and both margins. For
                    ' w=500 and 9 buttons: floor((500-(80+20))/9) = 44, and x advances by 54, so
                    ' the last button spans 442 to 486.
                    r = CInt(Math.Floor((w - ((TpisPerSet(i) - 1) * m + 2 * y1)) / TpisPerSet(i)))
                    x = m
                    ' Row i starts at n + (i-1)*(y2+n). With a row height of 30, row 1 is at 5 and
                    ' row 2 at 40.
                    y = n + (i * (y2 + n)) - (y2 + n)
                    For j = 1 To TpisPerSet(i)
                        ' q runs on across rows, so buttons fill the rows in number order from 1
                        ' to TotNumTPIs.
                        q = q + 1
                        btn_TpiNum(q).Location = New Point(x, y)
                        btn_TpiNum(q).Width = r
                        btn_TpiNum(q).Visible = True
                        x = x + (r + y1)
                    Next j
                Next i
            End If
            If comp.TotNumTPIs > 0 Then
                ' The height is a top gap, the rows, the gaps between rows, and a bottom gap.
                ' Three rows of 30 give 5+90+10+5 = 110.
                pnl_FormDataButtons.Height = n + (NumSets * y2) + ((NumSets - 1) * n) + n
                pnl_FormDataButtons.Visible = True
            Else
                pnl_FormDataButtons.Visible = False
            End If
        End With
        ' Must come after the height is set, because the info panel is placed below the buttons
        ' panel using that height.
        RePos_FormDataInfoPanel()
    End Sub

    ''' <summary>
    ''' Single-row layout: every button gets the width floor((w - 10n - 10)/n). For w=500 and 8
    ''' buttons that is floor(410/8) = 51, with 10-pixel gaps.
    ''' </summary>
    Private Sub RePos_FormDataButtonsPanel_OLD()
        Dim x As Integer = 0
        Dim y As Integer = 10
        Dim w As Integer
        Dim i As Integer
        Dim n As Integer
        Dim MaxWidth As Integer

        n = comp.TotNumTPIs
        With pnl_FormDataButtons
            .Location = New Point(spPanelDataMargin, spPanelDataMargin)
            .Width = pnl_FormData.Width - 2 * spPanelDataMargin
            pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle
            If comp.TotNumTPIs > 0 Then
                w = pnl_FormDataButtons.Width
                MaxWidth = CInt(Math.Floor(((w - (n * 10)) - 10) / (n)))
                x = 10
                For i = 1 To comp.TotNumTPIs
                    btn_TpiNum(i).Location = New Point(x, y)
                    btn_TpiNum(i).Width = MaxWidth
                    btn_TpiNum(i).Visible = True
                    x = x + (MaxWidth + 10)
                Next
                pnl_FormDataButtons.Height = 10 + btn_TpiNum(1).Height + 10
                pnl_FormDataButtons.Visible = True
            Else
                pnl_FormDataButtons.Visible = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Stacks the info panel under the buttons panel. Its height is the parent height minus the
    ''' buttons panel height and three margins: above, between and below.
    ''' </summary>
    Private Sub RePos_FormDataInfoPanel()
        pnl_FormDataInfo.Location = New Point(spPanelDataMargin, spPanelDataMargin + pnl_FormDataButtons.Size.Height + spPanelDataMargin)
        pnl_FormDataInfo.Width = pnl_FormData.Size.Width - (2 * spPanelDataMargin)
        pnl_FormDataInfo.Height = pnl_FormData.Size.Height - spPanelDataMargin - pnl_FormDataButtons.Size.Height - spPanelDataMargin - spPanelDataMargin
        DumpControlCoordinates()
    End Sub

    Private Sub pnl_FormDataInfo_Resize(sender As Object, e As EventArgs) Handles pnl_FormDataInfo.Resize
        ' Resizes are ignored while loading flag 3 is set. After that, only competitions of type
        ' "Ind" dispatch to FormDataInfoIndResize.
        If sp_FormIsLoading(3) Then
            Exit Sub
        End If
        Select Case comp.Type
            Case "Ind"
                Call FormDataInfoIndResize()
        End Select
    End Sub

    ''' <summary>
    ''' Assigns the fixed fractions held in the ls, fl and numbered x/y/f/w/h fields. Each value
    ''' lies between 0.001 and 0.8.
    ''' </summary>
    Private Sub FormDataInfoIndDefConstants()
        ls = 0.001
        fl1 = 0.03
        fl2 = 0.02
        x2 = 0.6
        y2 = 0.1
        f2 = 0.02
        w2 = 0.35
        x3 = 0.05
        y3 = 0.1
        f3 = 0.05
        w3 = 0.4
        x4 = 0.3
        y4 = 0.3
        f4 = 0.02
        w4 = 0.05
        x5 = 0.4
        y5 = 0.3
        f5 = 0.02
        w5 = 0.1
        x6 = 0.6
        y6 = 0.3
        f6 = 0.02
        w6 = 0.1
        x7 = 0.8
        y7 = 0.3
        f7 = 0.02
        w7 = 0.1
        x8 = 0.05
        y8 = 0.5
        f8 = 0.025
        w8 = 0.3
        x9 = 0.4
        y9 = 0.5
        f9 = 0.025
        w9 = 0.2
        x10 = 0.7
        y10 = 0.5
        f10 = 0.025
        w10 = 0.2
        x11 = 0.05
        y11 = 0.7
        f11 = 0.025
        w11 = 0.8
        h11 = 0.2

    End Sub

    Private Sub FormDataInfoIndResize()
    End Sub

    ''' <summary>
    ''' Shows an information box and then clears BringForward, so a caller that set the flag finds
    ''' it False afterwards.
    ''' </summary>
    Private Sub NotSupportedBringForwardMessage()
        Dim TitleString As String = ""
        Dim Msg1 As String = ""
        Dim Msg2 As String = ""
        Dim Msg3 As String = ""
        TitleString = "Bring Forward not supported"
        Msg1 = "This competition uses the IMGA Number Draw feature." & vbCrLf & vbCrLf
        Msg2 = "Bring Forward is currently not supported for these competitions."
        MessageBox.Show(Msg1 & Msg2, TitleString, MessageBoxButtons.OK, MessageBoxIcon.Information)
        BringForward = False
    End Sub


    Private Sub btn_PrintShort_Click(sender As Object, e As EventArgs) Handles btn_PrintShort.Click
        ' Both branches call PrintShortOld.
        If tpAutoTest Then
            Call PrintShortOld()
        Else
            Call PrintShortOld()

        End If

        ' Focus returns to the displayed entry's button, so lcCurrentlyDisplayedTPI must be a
        ' valid index into btn_TpiNum.
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()
    End Sub

    Private Sub PrintShortNew()
        Dim pdf As PdfDocument
        Dim fntHdrTitle As XFont
        Dim fntBdy As XFont
        Dim myPen As XPen
        Dim XImg As XImage
        Dim PrintTitle As String = "Short list"
        Dim y As Integer
        Dim MaxPageWidth As Integer
        Dim MaxPageHeight As Integer
        Dim TopMargin As Integer
        Dim BottomMargin As Integer
        Dim gfx() As XGraphics
        Dim h As Integer
        Dim w As Integer
        Dim wi As Integer = 20
        Dim he As Integer = 12
        Dim x As Integer
        Dim CurPage As Integer
        Dim PrevTpi As Integer
        Dim FromTpi As Integer
        Dim MaxLines As Integer
        Dim count As Integer = 0
        Dim MsgBack As MsgBoxResult
        Dim Box As XRect
        Dim Use As Boolean = True
        Dim page As PdfPage
        Dim rTpiTag As Integer
        Dim fhs As Integer = 22
        Dim fns As Integer = 18
        Dim tfn1 As String
        Dim UnitName() As String
        Dim BdyTitle As String
        Dim tx As Integer
        pdf = New PdfDocument
        fntHdrTitle = New XFont(spPaperFontName, fhs, XFontStyleEx.BoldItalic)
        fntBdy = New XFont(spPaperFontName, fns, XFontStyleEx.BoldItalic)
        myPen = New XPen(XColor.FromArgb(0, 0, 0))
        w = wi
        h = he
        Dim n As Integer
        ' The height of a sample line in the body font becomes the line step; each entry moves
        ' down by this step plus 3.
        Dim tSize As XSize = FindPrintLineXSize("Aj", fntBdy)
        y = CInt(tSize.Height)

        ' Names are indexed 1 to TotNumTPIs to match the entry numbers used below. All three
        ' competition types read them the same way and differ only in the body title.
        ReDim UnitName(comp.TotNumTPIs)
        Select Case comp.Type
            Case "Ind"
                BdyTitle = "riders"
                For n = 1 To comp.TotNumTPIs
                    UnitName(n) = comp.UnitName(comp.UnitIdFromIndex(n, 1))
                Next
            Case "Pair"
                BdyTitle = "pairs"
                For n = 1 To comp.TotNumTPIs
                    UnitName(n) = comp.UnitName(comp.UnitIdFromIndex(n, 1))
                Next
            Case "Team"
                BdyTitle = "teams"
                For n = 1 To comp.TotNumTPIs
                    UnitName(n) = comp.UnitName(comp.UnitIdFromIndex(n, 1))
                Next
        End Select

        ' For any other paper type MaxLines stays 0. Then count >= MaxLines always holds, and each
        ' entry starts a new page.
        Select Case GP_PaperType
            Case "A4"
                MaxLines = 24
            Case "Letter"
                MaxLines = 21
        End Select
        CurPage = 0

        ' Starting far above MaxLines forces a page to be opened for the first entry.
        count = 99999
        For tpi = 1 To comp.TotNumTPIs

            If count >= MaxLines Then
                page = pdf.AddPage
                DefinePaper2(page, "Portrait", MaxPageWidth, MaxPageHeight, TopMargin, BottomMargin)
                ' Despite its name, x is the vertical drawing position on the page. It starts at
                ' the top margin and moves down past the title.
                x = TopMargin
                count = 0
                CurPage = CurPage + 1
                ' gfx grows by one slot per page; slot 0 stays unused, so gfx(CurPage) matches
                ' page number CurPage.
                ReDim Preserve gfx(CurPage)
                gfx(CurPage) = XGraphics.FromPdfPage(page)
                x = x + 10
                gfx(CurPage).DrawString("***  Registrated " & BdyTitle & " as of " & DateString & " ***", fntHdrTitle, XBrushes.Black, CInt(MaxPageWidth / 2), x, XStringFormats.TopCenter)
                x = x + fhs + 10
            End If


            x = x + y + 3

            ' Flags are drawn at 30% of the page width, and the name starts 10 points right of the
            ' flag.
            tx = CInt(MaxPageWidth * 0.3)

            Select Case comp.Type
                Case "Ind"
                    ' The flag file name is the nationality plus ".png". An empty nationality
                    ' leaves tfn1 empty, so the path is just the flags folder.
                    If Not String.IsNullOrEmpty(comp.Nationality(comp.UnitIdFromIndex(tpi, 1), 1)) Then
                        tfn1 = comp.Nationality(comp.UnitIdFromIndex(tpi, 1), 1) & ".png"
                    Else
                        tfn1 = ""
                    End If
                Case "Pair"
                    If Not String.IsNullOrEmpty(comp.Nationality(comp.UnitIdFromIndex(tpi, 1), 1)) Then
                        tfn1 = comp.Nationality(comp.UnitIdFromIndex(tpi, 1), 1) & ".png"
                    Else
                        tfn1 = ""
                    End If
                Case "Team"
                    If Not String.IsNullOrEmpty(comp.Nationality(comp.UnitIdFromIndex(tpi, 1), 1)) Then
                        tfn1 = comp.Nationality(comp.UnitIdFromIndex(tpi, 1), 1) & ".png"
                    Else
                        tfn1 = ""
                    End If
            End Select
            ' Any failure while loading or drawing the flag is ignored, so the entry still prints
            ' its name, just without a flag or frame.
            Try


                XImg = XImage.FromFile(spNationalFlagsFolder & tfn1)
                gfx(CurPage).DrawImage(XImg, tx, x + 3, w, h)
                XImg.Dispose()
                ' The frame is 1 point larger than the 20 by 12 image on every side.
                Box = New XRect(tx - 1, x + 3 - 1, w + 2, h + 2)
                gfx(CurPage).DrawRectangle(myPen, Box)
            Catch ex As Exception

            End Try
            rTpiTag = tx + w + 10
            gfx(CurPage).DrawString(ValPrtTxt(UnitName(tpi)), fntBdy, XBrushes.Black, rTpiTag, x, XStringFormats.TopLeft)
            If tpAutoTest Then
                If comp.UseNationalFlags Then
                    Try

                    Catch ex As Exception

                    End Try
                End If
            End If

            count = count + 1

        Next

        ' Headers and footers are written only after all entries are placed, because each footer
        ' receives its page number and the final page count, which is known only at this point.
        FromTpi = CurPage
        For PrevTpi = 1 To FromTpi
            WritePaperHeader5(gfx(PrevTpi), PrintTitle, True, True)
            WritePaperFooter2(gfx(PrevTpi), PrevTpi, FromTpi, MaxPageWidth, MaxPageHeight)
        Next

        ' Failures while creating the folder or saving the file are shown as the exception message
        ' instead of propagating; the file is named after PrintTitle inside spFullPrintFolderName.
        Try
            Directory.CreateDirectory(spFullPrintFolderName)
            spFullPrintName = spFullPrintFolderName & PrintTitle & ".pdf"
            pdf.Save(spFullPrintName)
            DumpLogosToFile(PrintTitle)
            MsgBack = MsgBox("The " & PrintTitle & " has been printed to " & spFullPrintName)
        Catch ex As Exception
            MsgBack = MsgBox(ex.Message)
        End Try

    End Sub
End Class
