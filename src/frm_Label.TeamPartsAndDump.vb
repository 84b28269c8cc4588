' Draws two kinds of team label section onto a PDF page with PdfSharp's XGraphics, and writes the
' form's option settings to a text file when tpAutoTest is on. Each Print part method takes StartY
' by reference, draws its rows just below it, and leaves StartY below what it drew so the next
' section can be stacked beneath. Column x positions are fractions of the page width between the
' two margins. Line heights and padding depend on GP_PaperType. Names and phones come from Comp
' lookups keyed by uid, mostly passed through ValPrtTxt.
Imports PdfSharp.Drawing

Partial Public Class frm_Label
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out a whole-team section: an optional trainer line at the top, then a block of five
    ''' rows holding rider names at the left edge, pony names at 40% and rider phones at 80%. The
    ''' three columns share one starting row, so their entries line up. Example on A4 with StartY
    ''' 100 and trainer and rider names checked: the trainer is drawn at 120, riders at 164, 183,
    ''' 202, 221 and 240, and StartY comes back as 279.
    ''' </summary>
    Private Sub PrintT1part(gfx As XGraphics, PageWidth As Integer, uid As String, ByRef StartY As Integer)
        Dim vPadding As Integer
        Dim spLeft1 As Integer
        Dim spRight1 As Integer
        Dim spLeft2 As Integer
        Dim spRight2 As Integer
        Dim spRight3 As Integer
        Dim FontSizeLarge As Integer
        Dim FontSizeSmall As Integer
        Dim pny As Integer
        Dim rny As Integer
        Dim pnm As Integer
        Dim rnm As Integer
        Dim fnLarge As XFont
        Dim fnSmall As XFont
        Dim PonyNamesY As Integer
        Dim RiderNamesY As Integer
        'Columns Start
        spLeft1 = spPaperMargin + CInt(0.1 * (PageWidth - 2 * spPaperMargin))
        spRight1 = spPaperMargin + CInt(0.7 * (PageWidth - 2 * spPaperMargin))
        spLeft2 = spPaperMargin + CInt(0 * (PageWidth - 2 * spPaperMargin))
        spRight2 = spPaperMargin + CInt(0.4 * (PageWidth - 2 * spPaperMargin))
        spRight3 = spPaperMargin + CInt(0.8 * (PageWidth - 2 * spPaperMargin))
        'Columns  End
        'This Addresses Font Sizes
        FontSizeLarge = 20
        FontSizeSmall = 16
        ' Row heights are the font size times a paper-dependent factor, truncated into an Integer
        ' by rounding, so 16 * 1.2 gives 19 and 16 * 1.3 gives 21. Any other paper type leaves
        ' pny, pnm and vPadding at 0.
        Select Case GP_PaperType
            Case "A4"
                pny = FontSizeLarge * 1.2
                pnm = FontSizeSmall * 1.2
                vPadding = CInt(10 * 2)
            Case "Letter"
                pny = FontSizeLarge * 1.3
                pnm = FontSizeSmall * 1.3
                vPadding = 10 * 2.5
        End Select
        'This Addresses Font Sizes
        fnLarge = New XFont(spPaperFontName, FontSizeLarge, XFontStyleEx.BoldItalic)
        fnSmall = New XFont(spPaperFontName, FontSizeSmall, XFontStyleEx.BoldItalic)
        'Define Left
        PonyNamesY = StartY + vPadding
        RiderNamesY = StartY + vPadding
        StartY = StartY + 3 * vPadding
        'TRAINER
        If chbox_T1_TrainerName.Checked = True Then
            gfx.DrawString(Comp.TrainerName(uid) & " (trainer)", fnLarge, XBrushes.Black, spLeft1, PonyNamesY, XStringFormats.TopLeft)
            If chbox_T1_TrainerPhone.Checked = True Then
                gfx.DrawString(ValPrtTxt(Comp.TrainerPhone(uid)), fnLarge, XBrushes.Black, spRight1, PonyNamesY, XStringFormats.TopLeft)
            End If
            ' The rider block starts one large line plus one padding below the trainer row.
            RiderNamesY = PonyNamesY + pny + vPadding
            StartY = RiderNamesY + vPadding
        End If
        ' rny keeps the shared top row of the five-row block, so each column loop can restart from
        ' it.
        rny = RiderNamesY
        'Rider Names AND Phone
        If chbox_T1_RiderNames.Checked = True Then
            RiderNamesY = rny
            ' Exactly five rows are always drawn, whatever the team size. Each value goes through
            ' ValPrtTxt before printing.
            For rnm = 1 To 5
                gfx.DrawString(ValPrtTxt(Comp.RiderName(uid, rnm)), fnSmall, XBrushes.Black, spLeft2, RiderNamesY, XStringFormats.TopLeft)
                RiderNamesY = RiderNamesY + pnm
            Next
            If chbox_T1_RiderPhones.Checked = True Then
                RiderNamesY = rny
                For rnm = 1 To 5
                    gfx.DrawString(ValPrtTxt(Comp.RiderPhone(uid, rnm)), fnSmall, XBrushes.Black, spRight3, RiderNamesY, XStringFormats.TopLeft)
                    RiderNamesY = RiderNamesY + pnm
                Next
            End If
            ' StartY moves to just below the fifth row. When there is no trainer line, an extra
            ' padding is added here instead.
            StartY = RiderNamesY
            If chbox_T1_TrainerName.Checked = False Then
                StartY = StartY + vPadding
            End If
        End If
        'Pony Names
        If chbox_T1_PonyNames.Checked = True Then
            ' Pony names restart at rny, beside the rider names. Both loops run five rows, so
            ' StartY ends at the same place whichever of the two columns is shown.
            RiderNamesY = rny
            For rnm = 1 To 5
                gfx.DrawString(ValPrtTxt(Comp.PonyName(uid, rnm)), fnSmall, XBrushes.Black, spRight2, RiderNamesY, XStringFormats.TopLeft)
                RiderNamesY = RiderNamesY + pnm
            Next
            StartY = RiderNamesY
            If chbox_T1_TrainerName.Checked = False Then
                StartY = StartY + vPadding
            End If
        End If
        StartY = StartY + vPadding
    End Sub
    ''' <summary>
    ''' Lays out a section for a single rider: the team name is centred in the large font, then
    ''' rider number Y with an optional phone, then the trainer with an optional phone in the small
    ''' font. Example on A4 with StartY 100 and all options checked: the name is drawn at 120, the
    ''' rider at 176 and the trainer at 220, and StartY comes back as 259.
    ''' </summary>
    Private Sub PrintT2part(gfx As XGraphics, Y As Integer, uid As String, PageWidth As Integer, ByRef StartY As Integer)
        Dim vPadding As Integer
        Dim spLeft1 As Integer
        Dim leftX As Integer
        Dim rghtX As Integer
        Dim FontSizeLarge As Integer
        Dim FontSizeMedium As Integer
        Dim FontSizeSmall As Integer
        Dim pny As Integer
        Dim pnm As Integer
        Dim pns As Integer
        Dim fnLarge As XFont
        Dim fnMedium As XFont
        Dim fnSmall As XFont
        Dim RslY As Integer
        Dim PslY As Integer
        Dim TslY As Integer

        'Columns Start
        spLeft1 = spPaperMargin + CInt(0.5 * (PageWidth - 2 * spPaperMargin))
        leftX = spPaperMargin + CInt(0.1 * (PageWidth - 2 * spPaperMargin))
        rghtX = spPaperMargin + CInt(0.7 * (PageWidth - 2 * spPaperMargin))
        ' These two values are the same as leftX and rghtX, so the trainer row lines up under the
        ' rider row's columns.
        Dim spRight1 As Integer = spPaperMargin + CInt(0.1 * (PageWidth - 2 * spPaperMargin))
        Dim spRight2 As Integer = spPaperMargin + CInt(0.7 * (PageWidth - 2 * spPaperMargin))
        'Columns  End
        'This Addresses Font Sizes
        FontSizeLarge = 30
        FontSizeMedium = 20
        FontSizeSmall = 16
        Select Case GP_PaperType
            Case "A4"
                pny = FontSizeLarge * 1.2
                pnm = FontSizeMedium * 1.2
                pns = FontSizeSmall * 1.2
                vPadding = CInt(10 * 2)
            Case "Letter"
                pny = FontSizeLarge * 1.3
                pnm = FontSizeMedium * 1.3
                pns = FontSizeSmall * 1.3
                vPadding = 10 * 2.5
        End Select
        'This Addresses Font Sizes
        fnLarge = New XFont(spPaperFontName, FontSizeLarge, XFontStyleEx.BoldItalic)
        fnMedium = New XFont(spPaperFontName, FontSizeMedium, XFontStyleEx.BoldItalic)
        fnSmall = New XFont(spPaperFontName, FontSizeSmall, XFontStyleEx.BoldItalic)
        'Define Left
        TslY = StartY + vPadding
        RslY = StartY + vPadding
        PslY = StartY + vPadding
        'TEAM Name
        If chbox_T2_TeamName.Checked = True Then
            gfx.DrawString(ValPrtTxt(Comp.UnitName(uid)), fnLarge, XBrushes.Black, spLeft1, TslY, XStringFormats.TopCenter)
            StartY = TslY + pny + vPadding
            RslY = StartY
            PslY = StartY
        Else
            ' When a row is skipped, only StartY moves, by two paddings. The later rows keep their
            ' earlier y, and the next row that is drawn resets StartY from its own position.
            StartY = StartY + (2 * vPadding)
        End If
        'RIDER
        If chbox_T2_RiderName.Checked = True Then
            gfx.DrawString(Comp.RiderName(uid, Y) & " (rider)", fnMedium, XBrushes.Black, leftX, RslY, XStringFormats.TopLeft)
            If chbox_T2_RiderPhone.Checked = True Then
                gfx.DrawString(ValPrtTxt(Comp.RiderPhone(uid, Y)), fnMedium, XBrushes.Black, rghtX, RslY, XStringFormats.TopLeft)
            End If
            ' The trainer row sits one medium line plus one padding below the rider row.
            StartY = RslY + pnm + vPadding
            PslY = StartY
        Else
            StartY = StartY + (2 * vPadding)
        End If
        'TRAINER
        If chbox_T2_TrainerName.Checked = True Then
            gfx.DrawString(Comp.TrainerName(uid) & " (trainer)", fnSmall, XBrushes.Black, spRight1, PslY, XStringFormats.TopLeft)
            If chbox_T2_TrainerPhone.Checked = True Then
                gfx.DrawString(ValPrtTxt(Comp.TrainerPhone(uid)), fnSmall, XBrushes.Black, spRight2, PslY, XStringFormats.TopLeft)
            End If
            StartY = PslY + pns + vPadding
        Else
            StartY = StartY + (2 * vPadding)
        End If
    End Sub
    Private Sub frm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Passes 6 to SetThisFormToNothing when the form closes.
        Call SetThisFormToNothing(6)
    End Sub
    ''' <summary>
    ''' Runs only in auto-test mode. It appends a snapshot to a text file in the print folder: a
    ''' separator line, the reason for the dump, and the Checked state of the options for the label
    ''' layout currently selected. The text of each enabled text box follows.
    ''' </summary>
    Public Sub DumpScreenToFile(controlThatWasUpdated As String)
        If tpAutoTest = False Then
            Exit Sub
        End If
        Dim sr As System.IO.StreamWriter
        Dim FileName As String = spFullPrintFolderName & "Signs - Configuration & Text.txt"
        Dim SourceString As String
        Dim a1 As String = "This file containes the current status of the Signs Form."
        Dim a2 As String = "All dumps are done whenever an update was performed & saved."
        ' The two explanation lines are written only when the file is first created.
        ' Directory.CreateDirectory does nothing if the folder already exists.
        If System.IO.File.Exists(FileName) = False Then
            System.IO.Directory.CreateDirectory(spFullPrintFolderName)
            Dim ww As System.IO.StreamWriter = System.IO.File.AppendText(FileName)
            ww.WriteLine(a1)
            ww.WriteLine(a2)
            ww.WriteLine()
            ww.WriteLine()
            ww.Close()
        End If
        'START
        sr = System.IO.File.AppendText(FileName)
        sr.WriteLine("**************************************************************************************************************************************************************************************")
        SourceString = "Reason for this Dump: " & controlThatWasUpdated & " was updated."
        ' The "Displayed" reason replaces the generic wording with a form-opened message.
        If controlThatWasUpdated = "Displayed" Then SourceString = "Form was opened."
        sr.WriteLine(SourceString)
        sr.WriteLine()
        'TEAM 1
        If Comp.Type = "Team" Then
            If rbtn_T1.Checked = True Then
                sr.WriteLine("chbox_T1_Heading = " & CStr(chbox_T1_Heading.Checked))
                sr.WriteLine("rbtn_T1_StdHeading = " & CStr(rbtn_T1_StdHeading.Checked))
                sr.WriteLine("rbtn_T1_CustHeading = " & CStr(rbtn_T1_CustHeading.Checked))
                sr.WriteLine("chbox_T1_AddText1 = " & CStr(chbox_T1_AddText1.Checked))
                sr.WriteLine("chbox_T1_AddText2 = " & CStr(chbox_T1_AddText2.Checked))
                sr.WriteLine("chbox_T1_Header = " & CStr(chbox_T1_Header.Checked))
                sr.WriteLine("chbox_T1_Footer = " & CStr(chbox_T1_Footer.Checked))
                sr.WriteLine("chbox_T1_PonyNames = " & CStr(chbox_T1_PonyNames.Checked))
                sr.WriteLine("chbox_T1_TrainerName = " & CStr(chbox_T1_TrainerName.Checked))
                sr.WriteLine("chbox_T1_RiderNames = " & CStr(chbox_T1_RiderNames.Checked))
                sr.WriteLine("chbox_T1_TrainerPhone = " & CStr(chbox_T1_TrainerPhone.Checked))
                sr.WriteLine("chbox_T1_RiderPhones = " & CStr(chbox_T1_RiderPhones.Checked))
            End If
        End If
        'TEAM 2
        If Comp.Type = "Team" Then
            If rbtn_T2.Checked = True Then
                sr.WriteLine("chbox_T2_Heading = " & CStr(chbox_T2_Heading.Checked))
                sr.WriteLine("rbtn_T2_StdHeading = " & CStr(rbtn_T2_StdHeading.Checked))
                sr.WriteLine("rbtn_T2_CustHeading = " & CStr(rbtn_T2_CustHeading.Checked))
                sr.WriteLine("chbox_T2_AddText1 = " & CStr(chbox_T2_AddText1.Checked))
                sr.WriteLine("chbox_T2_AddText2 = " & CStr(chbox_T2_AddText2.Checked))
                sr.WriteLine("chbox_T2_Header = " & CStr(chbox_T2_Header.Checked))
                sr.WriteLine("chbox_T2_Footer = " & CStr(chbox_T2_Footer.Checked))
                sr.WriteLine("chbox_T2_TeamName = " & CStr(chbox_T2_TeamName.Checked))
                sr.WriteLine("chbox_T2_TrainerName = " & CStr(chbox_T2_TrainerName.Checked))
                sr.WriteLine("chbox_T2_RiderName = " & CStr(chbox_T2_RiderName.Checked))
                sr.WriteLine("chbox_T2_TrainerPhone = " & CStr(chbox_T2_TrainerPhone.Checked))
                sr.WriteLine("chbox_T2_RiderPhone = " & CStr(chbox_T2_RiderPhone.Checked))
            End If
        End If
        'PAIR 1
        If Comp.Type = "Pair" Then
            If rbtn_P1.Checked = True Then
                sr.WriteLine("chbox_P1_Heading = " & CStr(chbox_P1_Heading.Checked))
                sr.WriteLine("rbtn_P1_StdHeading = " & CStr(rbtn_P1_StdHeading.Checked))
                sr.WriteLine("rbtn_P1_CustHeading = " & CStr(rbtn_P1_CustHeading.Checked))
                sr.WriteLine("chbox_P1_AddText1 = " & CStr(chbox_P1_AddText1.Checked))
                sr.WriteLine("chbox_P1_AddText2 = " & CStr(chbox_P1_AddText2.Checked))
                sr.WriteLine("chbox_P1_Header = " & CStr(chbox_P1_Header.Checked))
                sr.WriteLine("chbox_P1_Footer = " & CStr(chbox_P1_Footer.Checked))
                sr.WriteLine("chbox_P1_PonyNames = " & CStr(chbox_P1_PonyNames.Checked))
                sr.WriteLine("chbox_P1_RiderNames = " & CStr(chbox_P1_RiderNames.Checked))
                sr.WriteLine("chbox_P1_RiderPhones = " & CStr(chbox_P1_RiderPhones.Checked))
            End If
        End If
        'PAIR 2
        If Comp.Type = "Pair" Then
            If rbtn_P2.Checked = True Then
                sr.WriteLine("chbox_P2_Heading = " & CStr(chbox_P2_Heading.Checked))
                sr.WriteLine("rbtn_P2_StdHeading = " & CStr(rbtn_P2_StdHeading.Checked))
                sr.WriteLine("rbtn_P2_CustHeading = " & CStr(rbtn_P2_CustHeading.Checked))
                sr.WriteLine("chbox_P2_AddText1 = " & CStr(chbox_P2_AddText1.Checked))
                sr.WriteLine("chbox_P2_AddText2 = " & CStr(chbox_P2_AddText2.Checked))
                sr.WriteLine("chbox_P2_Header = " & CStr(chbox_P2_Header.Checked))
                sr.WriteLine("chbox_P2_Footer = " & CStr(chbox_P2_Footer.Checked))
                sr.WriteLine("chbox_P2_PairName = " & CStr(chbox_P2_PairName.Checked))
                sr.WriteLine("chbox_P2_RiderName = " & CStr(chbox_P2_RiderName.Checked))
                sr.WriteLine("chbox_P2_RiderPhone = " & CStr(chbox_P2_RiderPhone.Checked))
            End If
        End If
        'INDIVIDUAL
        If Comp.Type = "Ind" Then
            sr.WriteLine("chbox_I2_Heading = " & CStr(chbox_I2_Heading.Checked))
            sr.WriteLine("rbtn_I2_StdHeading = " & CStr(rbtn_I2_StdHeading.Checked))
            sr.WriteLine("rbtn_I2_CustHeading = " & CStr(rbtn_I2_CustHeading.Checked))
            sr.WriteLine("chbox_I2_AddText1 = " & CStr(chbox_I2_AddText1.Checked))
            sr.WriteLine("chbox_I2_AddText2 = " & CStr(chbox_I2_AddText2.Checked))
            sr.WriteLine("chbox_I2_Header = " & CStr(chbox_I2_Header.Checked))
            sr.WriteLine("chbox_I2_Footer = " & CStr(chbox_I2_Footer.Checked))
            sr.WriteLine("chbox_I2_RiderName = " & CStr(chbox_I2_RiderName.Checked))
            sr.WriteLine("chbox_I2_RiderPhone = " & CStr(chbox_I2_RiderPhone.Checked))
        End If
        ' A blank separator is written only when at least one text section follows it.
        If tbox_HeadingText.Enabled = True Or tbox_AddText1.Enabled = True Or tbox_AddText2.Enabled = True Then sr.WriteLine()
        If tbox_HeadingText.Enabled = True Then
            sr.WriteLine("Customized Heading:")
            sr.WriteLine(tbox_HeadingText.Text)
        End If
        If tbox_AddText1.Enabled = True Then
            sr.WriteLine("Additional Text #1:")
            sr.WriteLine(tbox_AddText1.Text)
        End If
        If tbox_AddText2.Enabled = True Then
            sr.WriteLine("Additional Text #2:")
            sr.WriteLine(tbox_AddText2.Text)
        End If
        ' The trailing blank line keeps consecutive dumps apart in the appended file.
        sr.WriteLine()
        sr.Close()
    End Sub
    Private Sub gbox_I2_Validated(sender As Object, e As EventArgs) Handles gbox_I2.Validated

    End Sub
    ''' <summary>
    ''' In auto-test mode only, clicking the label shows the data panel's current vertical position.
    ''' </summary>
    Private Sub lbl_CompName_Click(sender As Object, e As EventArgs) Handles lbl_CompName.Click
        If tpAutoTest = False Then
            Exit Sub
        End If
        MsgBox("pnl_FormData.Location.Y = " & pnl_FormData.Location.Y)
    End Sub
    ''' <summary>
    ''' In auto-test mode only, this shows the panel reset counter stored for this form's FormNum.
    ''' </summary>
    Private Sub lbl_CompPlaceDate_Click(sender As Object, e As EventArgs) Handles lbl_CompPlaceDate.Click
        If tpAutoTest = False Then
            Exit Sub
        End If
        MsgBox(spFormPanelsResetCounter(FormNum))
    End Sub
End Class
