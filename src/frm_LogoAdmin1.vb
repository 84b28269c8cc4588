' Lets the user pick the upper-left and upper-right logos for PDF page headers, either as the
' default configuration or for the current competition only. The caller selects the mode through
' AccessibleName, which must be "Default" or "ThisCompOnly". Load lays out the panels and buttons
' and records the left picture box size. Shown then loads the current logos, scales each to that
' recorded height, and sets button texts, remove buttons and placeholder labels. Picture clicks
' and add buttons go through AskUser to AssignLogo, which keeps the same per-corner flags and full
' paths that Save converts and writes to DefaultLogos or Comp.
Imports System.IO

Public Class frm_LogoAdmin1
    ''' <summary>
    ''' Per-corner flags for whether a logo is currently shown; the center document-type label is
    ''' visible only when both are True.
    ''' </summary>
    Dim UpperLeftLogoInUse, UpperRightLogoInUse As Boolean
    ''' <summary>
    ''' Full path of the logo in each corner, or Nothing when the corner is empty; Save converts
    ''' these, and UseCorrectBottomText compares them with the default paths.
    ''' </summary>
    Dim UpperLeftLogoFullFileName As String = Nothing
    Dim UpperRightLogoFullFileName As String = Nothing
    Dim StandardFont As Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
    Dim FontButtonsDefault As Font = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
    Dim FontButtonsSmall As Font = New Font("Microsoft Sans Serif", 10, FontStyle.Italic Or FontStyle.Bold)
    Dim BigButtonFont As Font = New Font("Microsoft Sans Serif", 12, FontStyle.Italic Or FontStyle.Bold)
    Dim MainGroupBoxBackGroundColor As Color = Color.Khaki
    Dim GroupBoxOrgPictureBoxSize As Size
    ''' <summary>
    ''' Captured in Load before any logo resizes the left picture box; its Height is the fixed
    ''' display height every logo is scaled to, while the width follows the image's aspect ratio.
    ''' </summary>
    Dim PdfHeaderOrgPictureBoxSize As Size

    ''' <summary>
    ''' Add-button captions switch between these two depending on whether the corner already holds a
    ''' logo.
    ''' </summary>
    Dim btnTextAdd1 As String = "Add a Logo in this Corner"
    Dim btnTextAdd2 As String = "Use Another Logo in this Corner"
    Private Sub frm_LogoAdmin1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.KeyPreview = True
        ConfigurePopupWindow(Me, 95, 95)
        ConfigureMainGroupBoxes()
        ConfigurePaperExample()
        ConfigureButtons()
        ' ConfigureButtons must run first because it sets pnl_Buttons.Width; e.g. paper panel at X
        ' 20 with width 600 and a 250-wide button panel gives 20+600+20+250+30 = 920.
        Me.Width = pnl_PaperExample.Location.X + pnl_PaperExample.Width + 20 + pnl_Buttons.Width + 30
        Me.Height = pnl_PaperExample.Location.Y + pnl_PaperExample.Height + 60
    End Sub
    Private Sub frm_LogoAdmin1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Every later branch depends on the mode string, so any other value shows a message and
        ' exits the application.
        If Not (Me.AccessibleName = "Default") And Not (Me.AccessibleName = "ThisCompOnly") Then
            MsgBox("Internal error")
            Application.Exit()
        End If
        Dim orgBitmap As Bitmap ' This will get the orginal Image
        Dim orgheight As Integer = PdfHeaderOrgPictureBoxSize.Height
        Dim newWidth As Integer
        Dim newScale As Double
        Dim logoToShow As String = Nothing
        Dim logoToShowR As String = Nothing

        ' We start by grabbing the 2 logos
        If Me.AccessibleName = "Default" Then
            logoToShow = LogoFullPathNameToDisplay(DefaultLogos.Left)
            logoToShowR = LogoFullPathNameToDisplay(DefaultLogos.Right)
            ' Offering "also use for this competition" needs a competition ID that has been saved
            ' at least once, because ticking it makes Save write the competition file.
            If String.IsNullOrEmpty(sp_CompID) Or sp_CompNotYetSaved1stTime Then
                chbox_AlsoUseThisComp.Visible = False
            Else
                chbox_AlsoUseThisComp.Visible = True
            End If
        ElseIf Me.AccessibleName = "ThisCompOnly" Then
            logoToShow = LogoFullPathNameToDisplay(Comp.UpperLeftLogo)
            logoToShowR = LogoFullPathNameToDisplay(Comp.UpperRightLogo)
            chbox_AlsoUseThisComp.Visible = False
        End If
        lbl_DocTypeLeft.Visible = False
        lbl_DocTypeRight.Visible = False
        lbl_DocTypeCenter.Visible = False

        ' Now we will show one picture at the time
        If Not String.IsNullOrEmpty(logoToShow) AndAlso File.Exists(logoToShow) Then
            UpperLeftLogoInUse = True
            orgBitmap = New Bitmap(logoToShow)
            ' Scaling example: display height 100 and an image of 400x200 give newScale 2 and
            ' newWidth 200, so the box becomes 200x100; the Double-to-Integer assignment rounds.
            newScale = orgBitmap.Height / orgheight
            newWidth = orgBitmap.Width / newScale
            pbox_LogoLeft.Size = New System.Drawing.Size(newWidth, orgheight)
            btn_AddLeftLogo.Text = btnTextAdd2
            If tpAutoTest Then btn_AddLeftLogo.Text = btnTextAdd2 & " (Left)"
            btn_RemoveLeftLogo.Visible = True
            UpperLeftLogoFullFileName = logoToShow
            ' The picture box gets a copy of the bitmap so that orgBitmap, which keeps its source
            ' file open in GDI+, can be disposed straight away; the previous image is disposed
            ' first.
            If pbox_LogoLeft.Image IsNot Nothing Then pbox_LogoLeft.Image.Dispose()
            pbox_LogoLeft.Image = New Bitmap(orgBitmap)
            orgBitmap.Dispose()
            lbl_DocTypeLeft.Visible = False
        Else
            UpperLeftLogoInUse = False
            btn_AddLeftLogo.Text = btnTextAdd1
            If tpAutoTest Then btn_AddLeftLogo.Text = btnTextAdd1 & " (Left)"
            btn_RemoveLeftLogo.Visible = False
            UpperLeftLogoFullFileName = Nothing
            pbox_LogoLeft.Image = Nothing
            lbl_DocTypeLeft.Visible = True
            lbl_DocTypeLeft.BringToFront()
        End If

        If Not String.IsNullOrEmpty(logoToShowR) AndAlso File.Exists(logoToShowR) Then
            UpperRightLogoInUse = True
            orgBitmap = New Bitmap(logoToShowR)
            newScale = orgBitmap.Height / orgheight
            newWidth = orgBitmap.Width / newScale
            pbox_LogoRight.Size = New System.Drawing.Size(newWidth, orgheight)
            btn_AddRightLogo.Text = btnTextAdd2
            If tpAutoTest Then btn_AddRightLogo.Text = btnTextAdd2 & " (Right)"
            btn_RemoveRightLogo.Visible = True
            ' The right box is re-anchored 20 px from the right and top edges of the paper-top
            ' panel because its width changes with each logo; panel width 600 and box width 200
            ' give X 380.
            pbox_LogoRight.Location = New System.Drawing.Point((Me.pnl_PaperTop.Width - 20 - pbox_LogoRight.Width), 20)
            UpperRightLogoFullFileName = logoToShowR
            If pbox_LogoRight.Image IsNot Nothing Then pbox_LogoRight.Image.Dispose()
            pbox_LogoRight.Image = New Bitmap(orgBitmap)
            orgBitmap.Dispose()
            lbl_DocTypeRight.Visible = False
        Else
            UpperRightLogoInUse = False
            btn_AddRightLogo.Text = btnTextAdd1
            If tpAutoTest Then btn_AddRightLogo.Text = btnTextAdd1 & " (Right)"
            btn_RemoveRightLogo.Visible = False
            UpperRightLogoFullFileName = Nothing
            pbox_LogoRight.Image = Nothing
            lbl_DocTypeRight.Visible = True
            lbl_DocTypeRight.BringToFront()
        End If

        ' The center label only makes sense with logos in both corners.
        If UpperLeftLogoInUse And UpperRightLogoInUse Then
            lbl_DocTypeCenter.Visible = True
        Else
            lbl_DocTypeCenter.Visible = False
        End If
        UseCorrectBottomText()
        lbl_Heading.Focus() ' Neccessary to get rid of the focu on the text box that receives it by default and as result gets a border
    End Sub
    Private Sub ConfigureMainGroupBoxes()

        lbl_Heading.Text = "Configure Logos for PDF documents"
        lbl_Heading.Font = New Font("Microsoft Sans Serif", 30, FontStyle.Italic Or FontStyle.Bold)
        lbl_Heading.Location = New Point(30, 25)

        ' The heading font is set just above, so its Height is already final when the paper panel
        ' is placed 30 px below it.
        pnl_PaperExample.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 30)
        pnl_PaperExample.BackColor = MainGroupBoxBackGroundColor
        ' The button panel sits 20 px right of the paper panel; its width and height are set later
        ' in ConfigureButtons.
        pnl_Buttons.Location = New Point(pnl_PaperExample.Location.X + pnl_PaperExample.Width + 20, 0)
        pnl_Buttons.BackColor = Me.BackColor
        pnl_Buttons.BorderStyle = BorderStyle.None
    End Sub
    Private Sub ConfigureButtons()
        Dim btnSize As Size = New Size(210, 70)
        btn_SaveClose.Font = BigButtonFont
        btn_SaveClose.Size = btnSize
        btn_SaveClose.Location = New System.Drawing.Point(20, 20)
        btn_CancelClose.Font = BigButtonFont
        btn_CancelClose.Size = btnSize
        ' Cancel goes under Save, or under the checkbox when the checkbox is shown, keeping 20 px
        ' gaps; the checkbox rule here matches the one Shown applies.
        If Me.AccessibleName = "Default" Then
            ' Shown runs after Load and sets the checkbox visibility again by this same rule.
            If Not String.IsNullOrEmpty(sp_CompID) And sp_CompNotYetSaved1stTime = False Then
                chbox_AlsoUseThisComp.Visible = True
                chbox_AlsoUseThisComp.Location = New Point(20, btn_SaveClose.Location.Y + btn_SaveClose.Height + 20)
                btn_CancelClose.Location = New Point(20, chbox_AlsoUseThisComp.Location.Y + chbox_AlsoUseThisComp.Height + 20)
            Else
                chbox_AlsoUseThisComp.Visible = False
                btn_CancelClose.Location = New Point(20, btn_SaveClose.Location.Y + btn_SaveClose.Height + 20)
            End If
        ElseIf Me.AccessibleName = "ThisCompOnly" Then
            chbox_AlsoUseThisComp.Visible = False
            btn_CancelClose.Location = New Point(20, btn_SaveClose.Location.Y + btn_SaveClose.Height + 20)
        End If
        btn_Help.Font = BigButtonFont
        btn_Help.Size = btnSize
        ' Help's Y takes the AlignControlY result, adds the paper-top panel height and subtracts
        ' Help's own 70 px height; Import is then stacked 20 px above Help.
        btn_Help.Location = New Point(btn_Help.Location.X, AlignControlY(Me.pnl_PaperTop, Me.btn_Help, Me.pnl_Buttons) + pnl_PaperTop.Height - btn_Help.Height)
        btn_ImportNewLogo.Font = BigButtonFont
        btn_ImportNewLogo.Size = btnSize
        btn_ImportNewLogo.Location = New Point(btn_Help.Location.X, btn_Help.Location.Y - 20 - btn_ImportNewLogo.Height)
        pnl_Buttons.Width = 20 + btn_SaveClose.Width + 20 'Includes a 20 margin from the btn_SaveClose on either side
        ' The button panel reaches down to the bottom of the paper panel.
        pnl_Buttons.Height = pnl_PaperExample.Location.Y + pnl_PaperExample.Height
    End Sub
    Private Sub ConfigurePaperExample()
        ' Must run while the left box still has its designer size, before Shown loads any logo
        ' into it.
        PdfHeaderOrgPictureBoxSize = pbox_LogoLeft.Size
    End Sub
    Private Sub pbox_LogoLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbox_LogoLeft.Click
        AskUser(sender)
    End Sub
    Private Sub pbox_LogoRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbox_LogoRight.Click
        AskUser(sender)
    End Sub
    Private Sub btn_AddLeftLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddLeftLogo.Click
        ' Replacing sender with the matching picture box lets both add buttons share AskUser,
        ' which finds the corner from the box's Name.
        sender = pbox_LogoLeft
        AskUser(sender)
    End Sub
    Private Sub btn_AddRightLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddRightLogo.Click
        sender = pbox_LogoRight
        AskUser(sender)
    End Sub
    ''' <summary>
    ''' The chooser form returns the selected path in its AccessibleName; only an OK result changes
    ''' a corner, and the chooser is disposed either way.
    ''' </summary>
    Private Sub AskUser(ByVal pbox As PictureBox)
        Dim MySel_Frm12 As New frm_LogoAdmin2
        Dim FormResult12 As DialogResult

        FormResult12 = MySel_Frm12.ShowDialog
        If FormResult12 = Windows.Forms.DialogResult.OK Then
            AssignLogo(pbox, MySel_Frm12.AccessibleName)
            UseCorrectBottomText()
        End If
        MySel_Frm12.Dispose()
    End Sub
    Private Sub btn_UseDefaultLogos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UseDefaultLogos.Click
        ' Restores both corners to the default paths; an empty default path clears that corner
        ' through AssignLogo's empty-path branch.
        AssignLogo(pbox_LogoLeft, LogoFullPathNameToDisplay(DefaultLogos.Left))
        AssignLogo(pbox_LogoRight, LogoFullPathNameToDisplay(DefaultLogos.Right))
        UseCorrectBottomText()
    End Sub
    ''' <summary>
    ''' Which corner is updated depends on the control Name string, so renaming either picture box
    ''' would stop its state from being updated.
    ''' </summary>
    Private Sub AssignLogo(ByVal pbox As PictureBox, ByVal logoToAssign As String)
        'This is only used to CHANGE and to put an EXTRA logo is the corner, NOT FOR Removing when ther is ONLY one.
        If Not String.IsNullOrEmpty(logoToAssign) Then
            ' Unlike Shown, no File.Exists check is made here, so the path has to point to a
            ' readable image file.
            Dim orgBitmap As Bitmap = New Bitmap(logoToAssign) ' This will get the orginal Image in order to get the dimentions/left ot right
            Dim orgheight As Integer = PdfHeaderOrgPictureBoxSize.Height
            Dim newScale As Double = orgBitmap.Height / orgheight
            Dim newWidth As Integer = orgBitmap.Width / newScale
            pbox.Size = New System.Drawing.Size(newWidth, orgheight)
            If pbox.Name = "pbox_LogoRight" Then
                pbox.Location = New Point(Me.pnl_PaperTop.Width - 20 - pbox.Width, 20)
            End If
            If pbox.Name = "pbox_LogoLeft" Then
                UpperLeftLogoInUse = True
                btn_RemoveLeftLogo.Visible = True
                btn_AddLeftLogo.Text = btnTextAdd2
                If tpAutoTest Then btn_AddLeftLogo.Text = btnTextAdd2 & " (Left)"
                lbl_DocTypeLeft.Visible = False
                UpperLeftLogoFullFileName = logoToAssign
            End If
            If pbox.Name = "pbox_LogoRight" Then
                UpperRightLogoInUse = True
                btn_AddRightLogo.Text = btnTextAdd2
                If tpAutoTest Then btn_AddRightLogo.Text = btnTextAdd2 & " (Right)"
                btn_RemoveRightLogo.Visible = True
                lbl_DocTypeRight.Visible = False
                UpperRightLogoFullFileName = logoToAssign
            End If

            ' Disposes the old image, then shows a copy so the source file is released when
            ' orgBitmap is disposed.
            If pbox.Image IsNot Nothing Then pbox.Image.Dispose()
            pbox.Image = New Bitmap(orgBitmap)
            orgBitmap.Dispose()
        Else
            If pbox.Name = "pbox_LogoLeft" Then
                UpperLeftLogoInUse = False
                btn_RemoveLeftLogo.Visible = False
                btn_AddLeftLogo.Text = btnTextAdd1
                If tpAutoTest Then btn_AddLeftLogo.Text = btnTextAdd1 & " (Left)"
                UpperLeftLogoFullFileName = Nothing
                lbl_DocTypeLeft.Visible = True
                lbl_DocTypeLeft.BringToFront()
            End If
            If pbox.Name = "pbox_LogoRight" Then
                UpperRightLogoInUse = False
                btn_RemoveRightLogo.Visible = False
                btn_AddRightLogo.Text = btnTextAdd1
                If tpAutoTest Then btn_AddRightLogo.Text = btnTextAdd1 & " (Right)"
                UpperRightLogoFullFileName = Nothing
                lbl_DocTypeRight.Visible = True
                lbl_DocTypeRight.BringToFront()
            End If
            pbox.Image = Nothing
        End If
        'Now we just need to figure out what to show as document type in the center
        lbl_DocTypeCenter.Visible = UpperLeftLogoInUse And UpperRightLogoInUse

    End Sub
    ''' <summary>
    ''' In "Default" mode the revert button is always hidden; in "ThisCompOnly" mode it appears
    ''' whenever either corner differs from the default.
    ''' </summary>
    Private Sub UseCorrectBottomText()
        If Me.AccessibleName = "Default" Then
            tbox_LogoConfigType.Text = "This is the Deafult Logo Configuration, automatically assigned to all new Competitions"
            btn_UseDefaultLogos.Visible = False
        ElseIf Me.AccessibleName = "ThisCompOnly" Then
            ' Both sides are evaluated; in VB a Nothing string compares equal to "", so an empty
            ' corner matches an empty default path.
            If LogoFullPathNameToDisplay(DefaultLogos.Left) <> UpperLeftLogoFullFileName Or _
                                        LogoFullPathNameToDisplay(DefaultLogos.Right) <> UpperRightLogoFullFileName Then
                tbox_LogoConfigType.Text = "This Logo Configuration is for this Competition only and differs from the Default Logo Configuration"
                btn_UseDefaultLogos.Visible = True
            Else
                tbox_LogoConfigType.Text = "This Competition is using the Default Logo Configuration"
                btn_UseDefaultLogos.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removing one corner leaves at most one logo, so the center label is turned off directly
    ''' instead of recomputing it.
    ''' </summary>
    Private Sub btn_RemoveLeftLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RemoveLeftLogo.Click
        UpperLeftLogoInUse = False
        pbox_LogoLeft.Image = Nothing
        UpperLeftLogoFullFileName = Nothing

        btn_AddLeftLogo.Text = btnTextAdd1
        If tpAutoTest Then btn_AddLeftLogo.Text = btnTextAdd1 & " (Left)"
        btn_RemoveLeftLogo.Visible = False
        lbl_DocTypeLeft.Visible = True
        lbl_DocTypeLeft.BringToFront()
        lbl_DocTypeCenter.Visible = False
        UseCorrectBottomText()
    End Sub
    Private Sub btn_RemoveRightLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RemoveRightLogo.Click
        UpperRightLogoInUse = False
        pbox_LogoRight.Image = Nothing
        UpperRightLogoFullFileName = Nothing

        btn_AddRightLogo.Text = btnTextAdd1
        If tpAutoTest Then btn_AddRightLogo.Text = btnTextAdd1 & " (Right)"
        btn_RemoveRightLogo.Visible = False
        lbl_DocTypeRight.Visible = True
        lbl_DocTypeRight.BringToFront()
        lbl_DocTypeCenter.Visible = False
        UseCorrectBottomText()
    End Sub
    ''' <summary>
    ''' The import dialog's result is not used, and the logos shown here are not reloaded after it
    ''' closes.
    ''' </summary>
    Private Sub btn_ImportNewLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ImportNewLogo.Click
        Dim MySel_Frm13 As New frm_LogoAdmin3
        Dim FormResult13 As DialogResult

        FormResult13 = MySel_Frm13.ShowDialog
        MySel_Frm13.Dispose()
    End Sub
    Private Sub btn_SaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SaveClose.Click
        If Me.AccessibleName = "Default" Then
            ' Stored names are in short form, so the current full paths are converted before
            ' comparing; if nothing changed, Return keeps the form open.
            If DefaultLogos.Left = LogoShortNameToSave(UpperLeftLogoFullFileName) And _
                                DefaultLogos.Right = LogoShortNameToSave(UpperRightLogoFullFileName) Then
                Dim MsgTitle As String = "No changes found"
                Dim MsgText As String = "You have not changed any of the Logos." & vbNewLine & vbNewLine
                Dim MsgText1 As String = "Please Update at least one of the Logos before Saving, or press Cancel."
                MessageBox.Show((MsgText & MsgText1), MsgTitle, _
                   MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' The defaults are stored in short form for official-folder logos and as full paths
            ' otherwise.
            DefaultLogos.Left = LogoShortNameToSave(UpperLeftLogoFullFileName)
            DefaultLogos.Right = LogoShortNameToSave(UpperRightLogoFullFileName)
            ' Ticking the checkbox copies the same pair into the current competition and writes
            ' its file.
            If chbox_AlsoUseThisComp.Checked = True Then
                Comp.UpperLeftLogo = LogoShortNameToSave(UpperLeftLogoFullFileName)
                Comp.UpperRightLogo = LogoShortNameToSave(UpperRightLogoFullFileName)
                ' We will also keep any posible other data that was in the class Comp loaded from file
                WriteCompFile(sp_CompFileName)
            End If
        ElseIf Me.AccessibleName = "ThisCompOnly" Then
            ' Same no-change check as in default mode, but against the competition's stored logos.
            If Comp.UpperLeftLogo = LogoShortNameToSave(UpperLeftLogoFullFileName) And _
                                Comp.UpperRightLogo = LogoShortNameToSave(UpperRightLogoFullFileName) Then
                Dim MsgTitle As String = "No changes found"
                Dim MsgText As String = "You have not changed any of the Logos." & vbNewLine & vbNewLine
                Dim MsgText1 As String = "Please Update at least one of the Logos before Saving, or press Cancel."
                MessageBox.Show((MsgText & MsgText1), MsgTitle, _
                   MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            Comp.UpperLeftLogo = LogoShortNameToSave(UpperLeftLogoFullFileName)
            Comp.UpperRightLogo = LogoShortNameToSave(UpperRightLogoFullFileName)
            ' We will also keep any posible other data that was in the class Comp loaded from file
            WriteCompFile(sp_CompFileName)
        End If
        ' Reached only after a save, because both no-change branches return early.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Keeps only "folder\file" when the image's parent folder is one of the two official logo
    ''' folders. For example, "C:\X\ImgaOfficialLogos\a.png" becomes "ImgaOfficialLogos\a.png",
    ''' while a logo elsewhere keeps its full path. Nothing, and also "" because of VB string
    ''' comparison, is returned unchanged.
    ''' </summary>
    Private Function LogoShortNameToSave(ByVal fullPathFileName As String) As String
        'This reads the full path file name, but saves only the subfolder/file name IF THIS IS AN OFFICIAL LOGO!
        If fullPathFileName = Nothing Then Return fullPathFileName
        Dim fileName As String = Path.GetFileName(fullPathFileName)
        Dim DirName As String = Path.GetDirectoryName(fullPathFileName)
        ' The last backslash-separated segment is the parent folder name; for a root path such as
        ' "C:\" it is empty, so the full path is kept.
        Dim SplitStr() As String = DirName.Split("\"c)
        Dim LastDirectory As String = SplitStr(SplitStr.GetUpperBound(0))
        If LastDirectory = "ImgaOfficialLogos" Or LastDirectory = "SecondaryOfficialLogos" Then
            Return (LastDirectory & "\" & fileName)
        Else
            Return fullPathFileName
        End If
    End Function
    Private Sub btn_CancelClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CancelClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' An empty or Nothing string gives 0; any other text goes through CType, which throws if it is
    ''' not numeric.
    ''' </summary>
    Public Function GPC_StrToInt(ByVal TextString As String) As Integer
        If TextString = "" Then Return 0
        Return CType(TextString, Integer)
    End Function
    ''' <summary>
    ''' Explains that a competition-specific configuration overrides the default one.
    ''' </summary>
    Private Sub btn_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Help.Click
        Dim msgTekst1, msgTekst2, msgTekst3, msgTekst4 As String
        Dim msgTitel As String
        msgTekst1 = (vbNewLine)
        msgTekst2 = (vbNewLine & vbNewLine)
        msgTitel = "How to configure Logos"
        msgTekst3 = "A Logo Config can be for a specific comp and initially default for all comps." & msgTekst2
        msgTekst4 = "If a comp has been assigned a specific Logo Config then that will overide the Default config."
        MessageBox.Show((msgTekst3 & msgTekst4), msgTitel, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
End Class
