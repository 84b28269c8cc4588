Public Class frm_LogoAdmin3
    Private pboxMaxAllowedWidth As Integer = 200 ' The maximum allowed Width for the Picture Box.
    Private pboxMaxAllowedHeight As Integer = 200 ' The maximum allowed Height for the Picture Box.
    ' Me.AccessibleDescription - will contain the full file name which when selected.

    Private Sub frm_LogoAdmin3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Never show both Boxs on the Form.
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        ' ******************************************************************************
        ' Adjust picture to fit as best Aspect Ratio allows.
        pbox_NewLogo.SizeMode = PictureBoxSizeMode.StretchImage
        ' ******************************************************************************
        ' Heading is ok.
        lbl_Heading.Text = "Import a New Logo"
        lbl_Heading.Font = New Font("Microsoft Sans Serif", 30, FontStyle.Bold Or FontStyle.Italic)
        lbl_Heading.Location = New Point(30, 25)
        ' ******************************************************************************
        ' Configure and settle the Information Box.
        ConfigureInfoBox()
        ' ******************************************************************************

        ' ******************************************************************************
        ' Configure and Settle the Buttons and the corresponding Objects.
        ConfigureButtons()
        ' ******************************************************************************
        ' Configure the Forms total Size
        Me.Width = btn_SaveClose.Location.X + btn_SaveClose.Width + 40
        Me.Height = tbox_NewLogoName.Location.Y + tbox_NewLogoName.Height + 50
        ' ******************************************************************************
    End Sub
    Private Sub ConfigureInfoBox()
        ' Settle the basic properties.
        rtb_InfoText.ReadOnly = True
        rtb_InfoText.TabStop = False
        ' Matching the form colour with no border makes the box read as plain text on the form.
        rtb_InfoText.BackColor = Me.BackColor
        rtb_InfoText.BorderStyle = BorderStyle.None
        ' ******************************************************************************
        ' Define the Font used for the Information text in a Box.
        Dim fontForTheBoxHeading As New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic) ' Font used for the Heading of the Information.
        Dim fontForTheBoxText As New Font("Arial", 10, FontStyle.Regular) ' Font used for the rest of the Information.
        ' ******************************************************************************
        Dim strText As String = ""
        strText &= "Instructions" & vbCrLf & vbCrLf
        ' heading is 16 here, 12 for "Instructions" plus 2 for each vbCrLf, so the first selection
        ' below spans 14 characters.
        Dim heading As Integer = Len(strText) ' represents the length of the Instruriction heading section.
        strText &= "1) Obtain a Image file with your Logo." & vbCrLf & vbCrLf
        strText &= "2) Save the Image file somewhere inside your 'My Documents' folder." & vbCrLf & vbCrLf
        strText &= "3) Select the Image file using the button labelled 'Select your new Logo'." & vbCrLf & _
        "   The new Logo will be assigned the same name the Image file has." & vbCrLf & vbCrLf
        strText &= "4) Save and Close." & vbCrLf & vbCrLf
        strText &= "5) You will now be able to select the new Logo as it is displayed together with all the other Logos." & vbCrLf & vbCrLf & vbCrLf
        strText &= "Please Note!" & vbCrLf
        strText &= "If you are not able to see your Image file in the file list then you may have to convert it to a supported file format." & vbCrLf
        strText &= "Supported Image formats are BMP, GIF, JPG, PNG & TIFF."
        rtb_InfoText.Text = strText
        ' ******************************************************************************
        ' Configure the Information Box with the new information.
        rtb_InfoText.Select(0, heading - 2) ' Only format the Instructions Heading.
        rtb_InfoText.SelectionFont = fontForTheBoxHeading
        ' Applies the body font from the end of the heading section to the end of the text.
        rtb_InfoText.Select(heading - 2, (Len(rtb_InfoText.Text))) ' Only format rest of the Text, including the Notes.
        rtb_InfoText.SelectionFont = fontForTheBoxText

        ' ******************************************************************************
    End Sub
    Private Sub ConfigureButtons()
        ' Configure the Font used for the Heading of the Information.
        Dim fontButtonHeading As New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic) ' Font Used for the button headings.
        ' ******************************************************************************
        ' Configure the Buttons first.
        ' All Buttons should be the same size.
        Dim buttonSize As New Size(200, 50) ' standard size used for all three objects in this Section(Buttons & Image).
        ' ******************************************************************************
        ' ******************************************************************************
        ' Configure btn_SaveClose.
        btn_SaveClose.Font = fontButtonHeading
        btn_SaveClose.Size = buttonSize
        btn_SaveClose.Location = New Point(rtb_InfoText.Location.X + rtb_InfoText.Width + 50, 20)
        ' ******************************************************************************
        ' ******************************************************************************
        ' Configure btn_CancelClose.
        btn_CancelClose.Font = fontButtonHeading
        btn_CancelClose.Size = buttonSize
        btn_CancelClose.Location = New Point(btn_SaveClose.Location.X, btn_SaveClose.Location.Y + btn_SaveClose.Height + 20)
        ' ******************************************************************************
        ' ******************************************************************************
        ' Configure btn_OpenFileDialog.
        btn_OpenFileDialog.Font = fontButtonHeading
        btn_OpenFileDialog.Size = buttonSize
        btn_OpenFileDialog.Location = New Point(btn_CancelClose.Location.X, btn_CancelClose.Location.Y + btn_CancelClose.Height + 20)
        ' ******************************************************************************
        ' ******************************************************************************
        ' Configure pbox_NewLogo.
        pbox_NewLogo.BorderStyle = BorderStyle.FixedSingle
        pbox_NewLogo.Size = New Size(pboxMaxAllowedWidth, pboxMaxAllowedHeight)
        ' The Y positions stack 20 apart: 20, 90 and 160 for the buttons and 230 for the picture
        ' box.
        pbox_NewLogo.Location = New Point(btn_OpenFileDialog.Location.X, btn_OpenFileDialog.Location.Y + btn_OpenFileDialog.Height + 20)
        ' ******************************************************************************
        ' ******************************************************************************
        ' Configure tbox_NewLogoName.
        tbox_NewLogoName.Text = Nothing
        ' Read-only because the logo name always comes from the file name.
        tbox_NewLogoName.ReadOnly = True
        tbox_NewLogoName.TabStop = False
        ' Placed below the full 200 pixel box height; shrinking the preview later does not move
        ' it.
        tbox_NewLogoName.Location = New Point(pbox_NewLogo.Location.X, pbox_NewLogo.Location.Y + pbox_NewLogo.Height + 20)
        tbox_NewLogoName.Width = pboxMaxAllowedWidth
        ' ******************************************************************************
    End Sub

    Private Sub btn_OpenFileDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OpenFileDialog.Click
        ' The filter lists the extensions of every installed GDI+ image encoder, so
        ' "*.BMP;*.DIB;*.RLE" becomes "*.bmp;*.dib;*.rle;".
        Dim codecs As System.Drawing.Imaging.ImageCodecInfo() = _
                 System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
        ' Initialise the string used for the file filters to an empty string.
        Dim filterExtensions As String = ""
        ' Loop through the returned codec objects.
        Dim codec As System.Drawing.Imaging.ImageCodecInfo
        For Each codec In codecs
            ' For each codec object, add its extension(s) in lowercase followed by a semicolon.
            filterExtensions &= codec.FilenameExtension.ToLower + ";"
        Next codec
        ' Clears the designer default "OpenFileDialog1" so the dialog opens with an empty name
        ' box.
        ofd_SelectFile.FileName = ""
        ofd_SelectFile.Filter = "All Commen Picture files|" & filterExtensions
        ofd_SelectFile.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ' When tpAutoTest is set the dialog starts in a fixed folder instead of My Documents.
        If tpAutoTest Then ofd_SelectFile.InitialDirectory = "D:\MyData\Documents\2 Autotest\460\6 Input"
        Dim filename As DialogResult = ofd_SelectFile.ShowDialog

        ' On Cancel the earlier selection, preview and name stay as they were.
        If filename = DialogResult.OK Then
            ' ******************************************************************************
            Me.AccessibleDescription = ofd_SelectFile.FileName
            ' ******************************************************************************
            ' ******************************************************************************
            Try
                ' Throws when the file is not a readable image, which lands in the Catch below.
                Dim bm As New Bitmap(Me.AccessibleDescription)
                Dim sizeRatio As Double ' Stores SizeRAtio for the Stretch Resizing.
                Dim ratioX As Double ' Stores the Resize Ratio for the Width.
                Dim ratioY As Double ' Stores the Resize Ratio for the Height.
                ' The smaller of the two ratios keeps both sides within the 200 by 200 limit and
                ' keeps the aspect ratio; for example a 400 by 100 image gives ratioX 0.5 and
                ' ratioY 2, so 0.5 is used and the box becomes 200 by 50.
                ratioX = pboxMaxAllowedWidth / bm.Width
                ratioY = pboxMaxAllowedHeight / bm.Height
                If ratioX < ratioY Then
                    sizeRatio = ratioX
                Else
                    sizeRatio = ratioY ' Either or as both are the same.
                End If
                ' The ratio can exceed 1, so small images are enlarged: a 50 by 50 image gives 4
                ' and fills 200 by 200. The products are rounded to whole pixels.
                pbox_NewLogo.Size = New Size(bm.Width * sizeRatio, bm.Height * sizeRatio)

                If pbox_NewLogo.Image IsNot Nothing Then pbox_NewLogo.Image.Dispose()
                pbox_NewLogo.Image = bm
                tbox_NewLogoName.Text = System.IO.Path.GetFileNameWithoutExtension(Me.AccessibleDescription)

            Catch ex As Exception
                ' The selected file is not a usable picture, so it must not be saved.
                Me.AccessibleDescription = Nothing
                If pbox_NewLogo.Image IsNot Nothing Then pbox_NewLogo.Image.Dispose()
                pbox_NewLogo.Image = Nothing
                tbox_NewLogoName.Text = Nothing
                Dim messageBoxCaption As String = "Invalid Picture File"
                Dim messageBoxDescription1 As String = "The File you selected does not contain a valid Picture or its extension is either wrong or missing." & vbCrLf & vbCrLf
                Dim messageBoxDescription2 As String = "Please select another Picture File before Saving, or press Cancel."

                MessageBox.Show(messageBoxDescription1 & messageBoxDescription2, messageBoxCaption, MessageBoxButtons.OK, _
                             MessageBoxIcon.Information)
                Exit Try
            End Try
        End If
    End Sub

    Private Sub btn_SaveClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_SaveClose.Click
        ' ******************************************************************************
        ' These variables' definitions begin and end with ==## and should NOT be edited by me.
        ' These are required definitions and should NOT be edited by me in Intersting code, edit in Interesting tempalte.
        ' ==##VariablesDefinition

        ' ==##Variablesdefinition ends here!
        ' ******************************************************************************
        ' ******************************************************************************
        ' These variables' definitions begin and end with ==##### and should NOT be edited by me.
        ' These are required definitions and should NOT be edited by me in Intersting code, edit in Interesting tempalte.
        ' ==##### Message Box Default Settings.
        Dim messageBoxCaption As String
        Dim messageBoxDescription1 As String
        Dim messageBoxDescription2 As String
        ' ==#####
        ' ******************************************************************************
        If String.IsNullOrEmpty(Me.AccessibleDescription) Then
            messageBoxCaption = "No Logo Selected"
            messageBoxDescription1 = "You have not selected a Picture File." & vbCrLf & vbCrLf
            messageBoxDescription2 = "Please select a Picture File before Saving, or press Cancel."

            MessageBox.Show(messageBoxDescription1 & messageBoxDescription2, messageBoxCaption, MessageBoxButtons.OK, _
                         MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim flagLogoAlreadyInList As Boolean = False
        For i = 0 To ImportedLogos.NumImportedLogos - 1
            ' Duplicates are found by comparing the full path string, so the same picture under
            ' another path counts as new.
            If Me.AccessibleDescription = ImportedLogos.Logo(i) Then
                flagLogoAlreadyInList = True
                Exit For
            End If
        Next i
        If flagLogoAlreadyInList Then
            ' ******************************************************************************
            ' ******************************************************************************
            messageBoxCaption = "Logo already Imported"
            messageBoxDescription1 = "This Logo is already imported." & vbCrLf & vbCrLf
            messageBoxDescription2 = "Please select another one, or press Cancel."

            MessageBox.Show(messageBoxDescription1 & messageBoxDescription2, messageBoxCaption, MessageBoxButtons.OK, _
                         MessageBoxIcon.Information)
            Exit Sub
        Else
            ' Reached only when the path is not yet in the list; the form closes only after the
            ' insert has returned.
            ImportedLogos.InsertAsFirstLogo(Me.AccessibleDescription)
            Me.Close()
        End If

    End Sub

    Private Sub btn_CancelClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_CancelClose.Click
        ' Clear the details stored before closing.
        Me.AccessibleName = Nothing
        Me.AccessibleDescription = Nothing
        ' Lets a caller of ShowDialog see Cancel; the path is cleared first so nothing is left for
        ' the caller to use.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


End Class
