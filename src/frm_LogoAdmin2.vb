''' <summary>
''' Builds a modal logo picker. On load it gathers the image files from two folders under
''' spOfficialLogosFolder, plus the imported logos that still exist on disk. Each one is shown as a
''' captioned GroupBox holding a scaled PictureBox, arranged in a grid inside a scrolling panel
''' under three headings. The sizing fields drive both the panel width in Load and the grid
''' placement in CreateControls, so changing one reshapes the whole layout. Each generated control
''' stores its array index in AccessibleName. A click on either the frame or the picture looks that
''' index up in LogoFileName, puts the path in the form's AccessibleName and closes with OK.
''' </summary>
Public Class frm_LogoAdmin2
    Dim lbl_LogoGroupHeader(3) As Label
    Dim gbox_Logo() As GroupBox
    Dim pbox_Logo() As PictureBox
    Dim LogoName() As String
    Dim LogoFileName() As String
    Dim NumColumns As Integer = 6
    Dim gboxLogoWidth As Integer = 150
    Dim gboxLogoHeight As Integer = 150
    Dim gboxMarginLeftInside As Integer = 5
    Dim gboxMarginRightInside As Integer = 5
    Dim gboxMarginTopInside As Integer = 40
    Dim gboxMarginBottomInside As Integer = 5
    Dim pnlMarginBetweenCols As Integer = 20
    Dim pnlMarginBetweenRows As Integer = 20

    Private Sub frm_LogoAdmin2_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.AutoScroll = True
        Me.MinimizeBox = False
        Me.MaximizeBox = False

        pnl_Logos.AutoScroll = True
        pnl_Logos.BackColor = Color.Azure

        ' Label lbl_Heading. A heading is to be displayed at the top of the frm_LogoAdmin form, and should inform the user as to the purpose of this form.
        lbl_Heading.Text = "Select a Logo"
        lbl_Heading.Font = New Font("Microsoft Sans Serif", 20, FontStyle.Bold Or FontStyle.Italic)
        lbl_Heading.Location = New Point(20, 20)
        ' Label lbl_InfoText. Label lil_Heading is to be directly followed by lbl_InfoText, and should provide information to the user as to the purpose of this form.
        lbl_InfoText.Text = "Please select a Logo below by clicking on it. It will then be assigned to the PDF document header."
        lbl_InfoText.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)
        ' The info text is placed 10 pixels below the bottom of the heading, so it follows the
        ' heading's height and font.
        lbl_InfoText.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 10)

        CreateControls()
        pnl_Logos.Location = New Point(20, 100)
        ' The panel is wide enough for NumColumns boxes plus their gaps and a 30-pixel allowance:
        ' 20 + 6 * ((5 + 150 + 5) + 20) + 30 = 1130.
        pnl_Logos.Width = Me.pnlMarginBetweenCols + Me.NumColumns * ((Me.gboxMarginLeftInside + Me.gboxLogoWidth + Me.gboxMarginRightInside) + Me.pnlMarginBetweenCols) + 30
        Me.Location = New Point(50, 50)
        ' With a 1130-pixel panel the form becomes 1180 wide, and the Cancel button below is
        ' placed from this width.
        Me.Width = pnl_Logos.Width + 50
        ' The panel fills the form height left under the info text, less 100 pixels. Logos that do
        ' not fit are reached through the panel's AutoScroll.
        pnl_Logos.Height = Me.Height - lbl_InfoText.Location.Y - lbl_InfoText.Height - 80 - 20

        btn_Cancel.Size = New Size(100, 60)
        ' With the form 1180 wide, the button's left edge lands at 1180 - 100 - 40 = 1040, near
        ' the top right corner.
        btn_Cancel.Location = New Point(Me.Width - btn_Cancel.Width - 40, 20)
        btn_Cancel.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)

        ' To optimise screen space, the minimum and maximum buttons are removed from the form.
    End Sub

    Private Sub frm_LogoAdmin2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' This runs in Shown rather than Load because the header labels only exist after
        ' CreateControls has added them to the panel.
        Me.lbl_LogoGroupHeader(1).Focus()   ' This is required to avoid the scroling step size to be specified with a MouseWheel event. Scroll here.
    End Sub

    Private Sub CreateControls()
        ' Outer loop is required for labels lbl_OfficialLogos AND lbl_ImportedLogos
        Dim i As Integer
        ' Index 0 of lbl_LogoGroupHeader is not used. Headers 1 to 3 match the three logo groups
        ' in the layout loop below.
        For i = 1 To 3
            Me.lbl_LogoGroupHeader(i) = New Label()
            Me.lbl_LogoGroupHeader(i).Font = New Font("Arial", 24, FontStyle.Bold Or FontStyle.Italic)
            Me.lbl_LogoGroupHeader(i).AutoSize = True
            pnl_Logos.Controls.Add(Me.lbl_LogoGroupHeader(i))
        Next
        Me.lbl_LogoGroupHeader(1).Text = "IMGA Official Logos:"
        Me.lbl_LogoGroupHeader(2).Text = "Secondary Official Logos:"
        Me.lbl_LogoGroupHeader(3).Text = "Imported Logos:"

        Dim arrNumLogos(3) As Integer
        Dim arrImgaOfficialLogos() As String
        ' Every file in the folder is taken, whatever its extension. Each one is later opened with
        ' New Bitmap, so each must be a loadable image.
        arrImgaOfficialLogos = System.IO.Directory.GetFiles(spOfficialLogosFolder & "ImgaOfficialLogos", "*.*")
        If Not arrImgaOfficialLogos Is Nothing Then
            arrNumLogos(1) = arrImgaOfficialLogos.Count
        Else
            arrNumLogos(1) = 0
        End If

        Dim arrSecondaryOfficialLogos() As String
        arrSecondaryOfficialLogos = System.IO.Directory.GetFiles(spOfficialLogosFolder & "SecondaryOfficialLogos", "*.*")
        If Not arrSecondaryOfficialLogos Is Nothing Then
            arrNumLogos(2) = arrSecondaryOfficialLogos.Count
        Else
            arrNumLogos(2) = 0
        End If

        Dim arrImportedLogos() As String = Nothing
        Dim lilLogosNotFound As String = Nothing
        Dim sFileName As String = Nothing
        Dim nFoundLogos As Integer = 0
        ' Imported logos are kept only if their file still exists. Missing ones are passed to
        ' ImportedLogos.DeleteLogo with their index and listed for the message below.
        For i = 0 To ImportedLogos.NumImportedLogos - 1
            sFileName = ImportedLogos.Logo(i)
            If System.IO.File.Exists(sFileName) Then
                ' The array grows by one per file found, so it stays Nothing when no imported file
                ' exists, which is what the check below relies on.
                ReDim Preserve arrImportedLogos(nFoundLogos)
                arrImportedLogos(nFoundLogos) = sFileName
                nFoundLogos = nFoundLogos + 1
            Else
                ImportedLogos.DeleteLogo(i)
                lilLogosNotFound = lilLogosNotFound & sFileName & vbCrLf
            End If
        Next
        If Not arrImportedLogos Is Nothing Then
            arrNumLogos(3) = arrImportedLogos.Count()
        Else
            arrNumLogos(3) = 0
        End If
        ' The message is shown only if at least one imported logo was missing, and it lists one
        ' path per line.
        If Not String.IsNullOrEmpty(lilLogosNotFound) Then
            Dim caption As String
            Dim msgs, msg1, msg2, msg3, msg4 As String
            Dim buttons As MessageBoxButtons
            Dim icon As MessageBoxIcon

            ' Assign parameters.
            caption = "Imported Logos not found"
            msg1 = "The following previously imported Logos where not found on this computer:" & vbCrLf & vbCrLf
            msg2 = lilLogosNotFound & vbCrLf
            msg3 = "The list of imported Logos will be updated accordingly." & vbCrLf
            msg4 = "The missing Logos must then be manually re-imported later before they can be used."
            msgs = msg1 & msg2 & msg3 & msg4
            buttons = MessageBoxButtons.OK
            icon = MessageBoxIcon.Information
            MessageBox.Show(msgs, caption, buttons, icon)
        End If


        Dim NumOfLogos As Integer = arrNumLogos(1) + arrNumLogos(2) + arrNumLogos(3)
        ' ReDim takes an upper bound, so each array gets NumOfLogos + 1 slots, while indices 0 to
        ' NumOfLogos - 1 are filled. When there are no logos, each array still has one empty slot.
        ReDim gbox_Logo(NumOfLogos)
        ReDim pbox_Logo(NumOfLogos)
        ReDim LogoName(NumOfLogos)
        ReDim LogoFileName(NumOfLogos)

        ' We now need the columns and rows to layout the Logo

        Dim loc_X As Integer = pnlMarginBetweenCols
        Dim loc_Y As Integer = pnlMarginBetweenRows

        Dim arrPointback As Integer = 10
        Dim arrFileName() As String = Nothing
        Dim row As Integer = 0
        Dim col As Integer = 0
        For i = 1 To 3
            If i = 1 Then arrFileName = arrImgaOfficialLogos
            If i = 2 Then arrFileName = arrSecondaryOfficialLogos
            If i = 3 Then arrFileName = arrImportedLogos

            loc_X = pnlMarginBetweenRows 'Point X always start at the Left Margin
            ' Every group after the first begins 100 pixels below where the previous group left
            ' loc_Y.
            If i > 1 Then loc_Y = loc_Y + 100
            Me.lbl_LogoGroupHeader(i).Location = New Point(loc_X, loc_Y)
            loc_Y = loc_Y + Me.lbl_LogoGroupHeader(i).Height + pnlMarginBetweenRows  ' Increment Y to the next row
            ' An empty group gets the shared lbl_NoLogosFound label instead of a grid.
            If arrNumLogos(i) > 0 Then
                For Each sLogoFile As String In arrFileName
                    col = col + 1
                    ' col counts positions in the current grid row. For example, the 7th logo of a
                    ' group pushes col to 7, so it wraps to col 1 at the left margin, and Y moves
                    ' down by 40 + 150 + 5 + 20 = 215.
                    If col > NumColumns Then
                        ' Calculate start of next row. Increment Y point and reset X point to the left margin
                        col = 1
                        loc_X = pnlMarginBetweenCols
                        loc_Y = loc_Y + Me.gboxMarginTopInside + gboxLogoHeight + Me.gboxMarginBottomInside + pnlMarginBetweenRows
                    End If

                    ' The caption is the file name without its extension, with hyphens shown as
                    ' spaces, so "Club-Logo.png" becomes "Club Logo".
                    LogoName(row) = Replace(System.IO.Path.GetFileNameWithoutExtension(sLogoFile), "-", " ")
                    Me.LogoFileName(row) = sLogoFile
                    Me.gbox_Logo(row) = New GroupBox()
                    ' row is a running index over all three groups, not a grid row. It is stored
                    ' as text and converted back to Integer in the click handlers.
                    Me.gbox_Logo(row).AccessibleName = row  ' AccessibleName will be used to reference the PictureBox from within the click event subroutine
                    ' Every group box gets the same 160 x 195 size: the 150-pixel logo area plus
                    ' the inner margins.
                    Me.gbox_Logo(row).Size = New Size(Me.gboxMarginLeftInside + gboxLogoWidth + Me.gboxMarginRightInside, Me.gboxMarginTopInside + gboxLogoHeight + Me.gboxMarginBottomInside)
                    Me.gbox_Logo(row).Location = New Point(loc_X, loc_Y)
                    Me.gbox_Logo(row).BackColor = Color.Azure
                    Me.gbox_Logo(row).TabIndex = row + 1000
                    Me.gbox_Logo(row).Text = LogoName(row)
                    Me.gbox_Logo(row).Font = New Font(gbox_Logo(row).Font.FontFamily, 11, FontStyle.Bold Or FontStyle.Italic)
                    AddHandler Me.gbox_Logo(row).Click, AddressOf Handler_gbox_Logo_Click
                    Me.pnl_Logos.Controls.Add(Me.gbox_Logo(row))

                    Me.pbox_Logo(row) = New PictureBox()
                    Me.pbox_Logo(row).AccessibleName = row
                    ' The picture box gets the image's aspect-preserving size within 150 x 150.
                    ' StretchImage then fills exactly that box without distortion.
                    Me.pbox_Logo(row).Size = NewPictureBoxSize(sLogoFile, New Size(gboxLogoWidth, gboxLogoHeight))
                    Me.pbox_Logo(row).Location = New Point(gboxMarginLeftInside, gboxMarginTopInside)
                    Me.pbox_Logo(row).Image = New Bitmap(sLogoFile)
                    Me.pbox_Logo(row).BorderStyle = BorderStyle.FixedSingle
                    Me.pbox_Logo(row).SizeMode = PictureBoxSizeMode.StretchImage
                    Me.pbox_Logo(row).TabIndex = row
                    AddHandler Me.pbox_Logo(row).Click, AddressOf Handler_pbox_Logo_Click
                    Me.gbox_Logo(row).Controls.Add(Me.pbox_Logo(row))

                    ' All boxes share one size, so the width of box 0, which exists once any logo
                    ' is placed, gives the column step of 160 + 20 = 180.
                    loc_X = loc_X + gbox_Logo(0).Width + pnlMarginBetweenCols
                    row = row + 1
                Next
                ' Calculate start of next row. Increment Y point and reset X point to the left margin
                col = 0
                loc_Y = loc_Y + Me.gboxMarginTopInside + gboxLogoHeight + Me.gboxMarginBottomInside + pnlMarginBetweenRows
            Else
                Me.lbl_NoLogosFound.Text = "There are currently no imported Logos to display."
                Me.lbl_NoLogosFound.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold Or FontStyle.Italic)
                ' The label sits 50 pixels below the header of the empty group. Being a single
                ' label, it marks only the last empty group.
                Me.lbl_NoLogosFound.Location = New Point(lbl_LogoGroupHeader(i).Location.X, lbl_LogoGroupHeader(i).Location.Y + 50)
                Me.lbl_NoLogosFound.Visible = True
            End If
        Next
    End Sub

    Private Sub Handler_gbox_Logo_Click(ByVal Sender As Object, ByVal e As EventArgs)
        'sender = a class that identifies whch GroupBox was clicked on
        'e = arguements that are specific to the event.
        Dim k As Integer = CType(Sender, GroupBox).AccessibleName
        ' The frame and the picture both lead to the same selection, so a click anywhere on a
        ' logo's box counts.
        AssignSelectedLogo(k)
    End Sub

    Private Sub Handler_pbox_Logo_Click(ByVal Sender As Object, ByVal e As EventArgs)
        'sender = a class that identifies whch PictureBox was clicked on
        'e = arguements that are specific to the event.
        Dim k As Integer = CType(Sender, PictureBox).AccessibleName
        AssignSelectedLogo(k)
    End Sub

    Private Sub AssignSelectedLogo(ByVal cX As Integer)
        ' The selected file path is left in the form's AccessibleName as the dialog's result,
        ' alongside DialogResult OK.
        Me.AccessibleName = LogoFileName(cX)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        ' Cancel leaves the form's AccessibleName unchanged.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Function NewPictureBoxSize(ByVal pictureFile As String, ByVal maxAllowedSize As Size) As Size
        ' Find the limiting dimension.
        Dim wid As Integer = maxAllowedSize.Width
        Dim hgt As Integer = maxAllowedSize.Height
        ' Load the picture.
        Using picture As New Bitmap(pictureFile)
        Dim scale1 As Double
        Dim scale2 As Double
        Dim scaleFactor As Double
        scale1 = wid / picture.Width
        scale2 = hgt / picture.Height

        ' The smaller ratio is the limiting one. For a 300 x 100 image in a 150 x 150 area, the
        ' ratios are 0.5 and 1.5, so 0.5 is used.
        If scale1 < scale2 Then
            scaleFactor = scale1
        Else
            scaleFactor = scale2
        End If

        ' Continuing the example, the result is 150 x 50. The Double products are converted to
        ' Integer, and images smaller than the area are scaled up.
        Return New Size(picture.Width * scaleFactor, picture.Height * scaleFactor)
        End Using
    End Function

End Class
