' Lets the user edit the program's global settings on a two-tab form and save them. On load it
' sets the captions, moves each group box onto one of two tab pages and stacks it below the
' previous one. It then sizes everything to the window and fills the controls from the GP_ and sp
' globals. Save copies the controls back into those globals, stores an encrypted copy of the FTP
' password and calls WriteGPFile. Reset refills only the controls from the matching _FD values, so
' nothing is stored until Save is pressed. Resizing re-anchors the buttons and widens the boxes.
Option Strict On
Option Explicit On
Imports System.IO

Partial Public Class frm_GlobalParameters
    Inherits Form

    ''' <summary>
    ''' Used as the left, right and bottom gap around the tab control, both when placing it in Load
    ''' and when sizing it in ReSizeEverything.
    ''' </summary>
    Private Const TabControlMargin As Integer = 10
    ''' <summary>
    ''' The buttons sit at y 15 and at 15 plus the Save height plus 10, so the tab control clears
    ''' them only while that total stays under 80.
    ''' </summary>
    Private Const TabControlMarginTop As Integer = 80    'below the Save and Close buttons

    ''' <summary>
    ''' Order matters here: captions first, then fonts and layout, then ReSizeEverything, and only
    ''' then the stored values, so that the values land in controls that are already placed.
    ''' </summary>
    Private Sub frm_GlobalParameters_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ApplyLanguage()
        ' Sending the heading back and bringing the tab control forward makes the tab control draw
        ' on top wherever the two overlap.
        lbl_Heading.SendToBack()

        tctrl_Parms.BringToFront()
        tpg_1.Text = "System parameters"
        tpg_1.BackColor = Color.LightBlue
        tpg_1.AutoScroll = True
        tpg_2.Text = "Competition parameters"
        tpg_2.BackColor = Color.LightBlue
        tpg_2.AutoScroll = True

        tctrl_Parms.Location = New Point(TabControlMargin, TabControlMarginTop)
        tctrl_Parms.Font = New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)

        ' Makes Reset as tall as Save and Close stacked with their 10 pixel gap, matching the
        ' positions ReSizeEverything gives the three buttons.
        btn_ResetAll.Height = btn_SaveAll.Height + 10 + btn_Close.Height

        Dim gbox As GroupBox

        Dim DefXStart As Integer = 20
        Dim TCol1W As Integer = 770

        Dim DefYStart As Integer = CInt(DefXStart)

        Dim YColStart As Integer = 20

        Dim YTCol1 As Integer = CInt(YColStart)

        ' Running next-free Y positions, one for each tab page. Both start at 20 and grow as boxes
        ' are stacked, so the two pages fill independently.
        Dim YTCol1CheckAlways As Integer = CInt(YColStart)
        Dim YTCol2CheckAlways As Integer = CInt(YColStart)

        ' Vertical gap left between stacked group boxes.
        Dim yspaceing As Integer = CInt(20)

        Dim YStart As Integer = CInt(70)

        ' Only direct children of the form are visited, so this font pass must run before the
        ' boxes are moved onto the tab pages below, or it would find none of them.
        For Each c As Control In Me.Controls
            If TypeOf c Is GroupBox Then
                c.BackColor = Color.FromArgb(230, 230, 230)
                c.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Italic Or FontStyle.Bold)
                For Each contr As Control In c.Controls
                    ' Child controls get a smaller regular font so the box caption stands out from
                    ' its contents.
                    contr.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular)
                Next
            End If
        Next

        ' Each block below repeats one pattern: set the page, size the box, take its Y from that
        ' page's cursor, then advance the cursor by height plus 20. For example, a first box 60
        ' high is placed at y 20, and the next box on that page goes to y 100.
        gbox = gbox_FolderforPrintouts
        With gbox
            .Parent = tpg_1
            .Height = GboxHeight(gbox)
            Dim yheight As Integer = .Height
            .Visible = True
            ' The cursor is chosen by testing the parent just set, so moving a box to the other
            ' page only needs its .Parent line changed.
            If .Parent Is tpg_1 Then
                YTCol1 = YTCol1CheckAlways
                YTCol1CheckAlways += yheight + yspaceing
            ElseIf .Parent Is tpg_2 Then
                YTCol1 = YTCol2CheckAlways
                YTCol2CheckAlways += yheight + yspaceing
            End If
            gbox.Location = New Point(DefXStart, YTCol1)
        End With

        gbox = gbox_FolderforBackupRestore
        With gbox
            .Parent = tpg_1
            .Height = GboxHeight(gbox)
            Dim yheight As Integer = .Height
            .Visible = True
            If .Parent Is tpg_1 Then
                YTCol1 = YTCol1CheckAlways
                YTCol1CheckAlways += yheight + yspaceing
            ElseIf .Parent Is tpg_2 Then
                YTCol1 = YTCol2CheckAlways
                YTCol2CheckAlways += yheight + yspaceing
            End If
            gbox.Location = New Point(DefXStart, YTCol1)
        End With

        gbox = gbox_GPInfoCenter
        With gbox
            .Parent = tpg_1
            .Height = GboxHeight(gbox)
            Dim yheight As Integer = .Height
            .Visible = True
            If .Parent Is tpg_1 Then
                YTCol1 = YTCol1CheckAlways
                YTCol1CheckAlways += yheight + yspaceing
            ElseIf .Parent Is tpg_2 Then
                YTCol1 = YTCol2CheckAlways
                YTCol2CheckAlways += yheight + yspaceing
            End If
            gbox.Location = New Point(DefXStart, YTCol1)
        End With

        gbox = gbox_PaperSize
        With gbox
            .Parent = tpg_1
            .Height = GboxHeight(gbox)
            Dim yheight As Integer = .Height
            .Visible = True
            If .Parent Is tpg_1 Then
                YTCol1 = YTCol1CheckAlways
                YTCol1CheckAlways += yheight + yspaceing
            ElseIf .Parent Is tpg_2 Then
                YTCol1 = YTCol2CheckAlways
                YTCol2CheckAlways += yheight + yspaceing
            End If
            gbox.Location = New Point(DefXStart, YTCol1)
        End With

        gbox = gbox_FtpOptions
        With gbox
            .Parent = tpg_1
            .Height = GboxHeight(gbox)
            Dim yheight As Integer = .Height
            .Visible = True
            If .Parent Is tpg_1 Then
                YTCol1 = YTCol1CheckAlways
                YTCol1CheckAlways += yheight + yspaceing
            ElseIf .Parent Is tpg_2 Then
                YTCol1 = YTCol2CheckAlways
                YTCol2CheckAlways += yheight + yspaceing
            End If
            gbox.Location = New Point(DefXStart, YTCol1)
        End With

        gbox = gbox_LanguageChoise
        With gbox
            .Parent = tpg_1
            .Height = GboxHeight(gbox)
            Dim yheight As Integer = .Height
            .Visible = True
            If .Parent Is tpg_1 Then
                YTCol1 = YTCol1CheckAlways
                YTCol1CheckAlways += yheight + yspaceing
            ElseIf .Parent Is tpg_2 Then
                YTCol1 = YTCol2CheckAlways
                YTCol2CheckAlways += yheight + yspaceing
            End If
            gbox.Location = New Point(DefXStart, YTCol1)
        End With

        ' First box on the second page; it starts at y 20 again because that page keeps its own
        ' cursor.
        gbox = gbox_LengthOfComp
        With gbox
            .Parent = tpg_2
            .Height = GboxHeight(gbox)
            Dim yheight As Integer = .Height
            .Visible = True
            If .Parent Is tpg_1 Then
                YTCol1 = YTCol1CheckAlways
                YTCol1CheckAlways += yheight + yspaceing
            ElseIf .Parent Is tpg_2 Then
                YTCol1 = YTCol2CheckAlways
                YTCol2CheckAlways += yheight + yspaceing
            End If
            gbox.Location = New Point(DefXStart, YTCol1)
        End With

        gbox = gbox_TypeOfComp
        With gbox
            .Parent = tpg_2
            .Height = GboxHeight(gbox)
            Dim yheight As Integer = .Height
            .Visible = True
            If .Parent Is tpg_1 Then
                YTCol1 = YTCol1CheckAlways
                YTCol1CheckAlways += yheight + yspaceing
            ElseIf .Parent Is tpg_2 Then
                YTCol1 = YTCol2CheckAlways
                YTCol2CheckAlways += yheight + yspaceing
            End If
            gbox.Location = New Point(DefXStart, YTCol1)
        End With

        gbox = gbox_NoOfSessions
        With gbox
            .Parent = tpg_2
            .Height = GboxHeight(gbox)
            Dim yheight As Integer = .Height
            .Visible = True
            If .Parent Is tpg_1 Then
                YTCol1 = YTCol1CheckAlways
                YTCol1CheckAlways += yheight + yspaceing
            ElseIf .Parent Is tpg_2 Then
                YTCol1 = YTCol2CheckAlways
                YTCol2CheckAlways += yheight + yspaceing
            End If
            gbox.Location = New Point(DefXStart, YTCol1)
        End With

        gbox = gbox_NoOfFinales
        With gbox
            .Parent = tpg_2
            .Height = GboxHeight(gbox)
            Dim yheight As Integer = .Height
            .Visible = True
            If .Parent Is tpg_1 Then
                YTCol1 = YTCol1CheckAlways
                YTCol1CheckAlways += yheight + yspaceing
            ElseIf .Parent Is tpg_2 Then
                YTCol1 = YTCol2CheckAlways
                YTCol2CheckAlways += yheight + yspaceing
            End If
            gbox.Location = New Point(DefXStart, YTCol1)
        End With

        gbox = gbox_NoOfLanes
        With gbox
            .Parent = tpg_2
            .Height = GboxHeight(gbox)
            Dim yheight As Integer = .Height
            .Visible = True
            If .Parent Is tpg_1 Then
                YTCol1 = YTCol1CheckAlways
                YTCol1CheckAlways += yheight + yspaceing
            ElseIf .Parent Is tpg_2 Then
                YTCol1 = YTCol2CheckAlways
                YTCol2CheckAlways += yheight + yspaceing
            End If
            gbox.Location = New Point(DefXStart, YTCol1)
        End With

        gbox = gbox_NoOfRaces
        With gbox
            .Parent = tpg_2
            .Height = GboxHeight(gbox)
            Dim yheight As Integer = .Height
            .Visible = True
            If .Parent Is tpg_1 Then
                YTCol1 = YTCol1CheckAlways
                YTCol1CheckAlways += yheight + yspaceing
            ElseIf .Parent Is tpg_2 Then
                YTCol1 = YTCol2CheckAlways
                YTCol2CheckAlways += yheight + yspaceing
            End If
            gbox.Location = New Point(DefXStart, YTCol1)
        End With

        gbox = gbox_TypeOfRaces
        With gbox
            .Parent = tpg_2
            .Height = GboxHeight(gbox)
            Dim yheight As Integer = .Height
            .Visible = True
            If .Parent Is tpg_1 Then
                YTCol1 = YTCol1CheckAlways
                YTCol1CheckAlways += yheight + yspaceing
            ElseIf .Parent Is tpg_2 Then
                YTCol1 = YTCol2CheckAlways
                YTCol2CheckAlways += yheight + yspaceing
            End If
            gbox.Location = New Point(DefXStart, YTCol1)
        End With

        ' Called after every box is on a tab page, because ReSizeEverything sets widths only for
        ' group boxes found in tpg_1 and tpg_2.
        ReSizeEverything()

        'SYSTEM PARAMETERS
        Me.tbox_PrintFolder.Text = GP_PrintFolder
        ' Combo text is set directly, so a country missing from the list still shows.
        Me.cbox_GPInfoCenter_Country.Text = GP_Country

        ' Only exact string matches check a button. An unmatched value leaves the designer's
        ' choice in place, and checking one radio button unchecks the others in the same box.
        If GP_PaperType = "A4" Then Me.rbtn_PaperSizeA4.Checked = True
        If GP_PaperType = "Letter" Then Me.rbtn_PaperSizeLetter.Checked = True

        Me.tbox_BackupFolder.Text = GP_BackupFolder

        'COMPETITION PARAMETERS
        If GP_CompLength = "One" Then Me.rbtn_CompLength_OneDay.Checked = True
        If GP_CompLength = "Two/Three" Then Me.rbtn_CompLength_TwoThreeDay.Checked = True
        If GP_CompType = "Team" Then Me.rbtn_CompType_Team.Checked = True
        If GP_CompType = "Pair" Then Me.rbtn_CompType_Pair.Checked = True
        If GP_CompType = "Ind" Then Me.rbtn_CompType_Individuals.Checked = True

        ' A session count outside 1 to 4 checks none of these buttons.
        If GP_NumSes = 1 Then Me.rbtn_NoofSes_1.Checked = True
        If GP_NumSes = 2 Then Me.rbtn_NoofSes_2.Checked = True
        If GP_NumSes = 3 Then Me.rbtn_NoofSes_3.Checked = True
        If GP_NumSes = 4 Then Me.rbtn_NoofSes_4.Checked = True

        If GP_NumFinales = 0 Then Me.rbtn_NumFinales_0.Checked = True
        If GP_NumFinales = 1 Then Me.rbtn_NumFinales_1.Checked = True
        If GP_NumFinales = 2 Then Me.rbtn_NumFinales_2.Checked = True

        ' Numbers are shown as combo text, so a stored value need not be one of the list items.
        Me.cbox_Pref_NoofLanes.Text = CStr(GP_NumPreferedLanes)
        Me.cbox_Max_NoofLanes.Text = CStr(GP_MaxNumLines)
        Me.cbox_NumRacesSes.Text = CStr(GP_NumRacesSes)
        Me.cbox_NumRacesFin.Text = CStr(GP_NumRacesFin)

        If GP_RaceType = "Dom" Then Me.rbtn_RaceType_Dom.Checked = True
        If GP_RaceType = "Int" Then Me.rbtn_RaceType_Int.Checked = True
        If GP_RaceType = "Cust" Then Me.rbtn_RaceType_Cust.Checked = True
        If GP_RaceType = "Pony" Then Me.rbtn_RaceType_Pony.Checked = True

        'FTP CONFIGURATION
        Me.tbox_FtpPublicPath.Text = spFtpPublicPath
        Me.tbox_FtpSite.Text = spFtpSite
        Me.tbox_FtpSitePwd.Text = spFtpPwdVisible
        Me.chbox_FtpOptions_EnableSsl.Checked = spFtpEnableSsl
        Me.chbox_FtpOptions_UsePassive.Checked = spFtpUsePassive
        Me.chbox_FtpOptions_UseBinary.Checked = spFtpUseBinary
        Me.chbox_FtpOptions_KeepAlive.Checked = spFtpKeepAlive
        ' The timeout is kept in milliseconds and shown in seconds, so 30000 shows as "30". Save
        ' multiplies the entry by 1000 again.
        Me.cbox_FtpOptions_TimeOut.Text = CStr(spFtpTimeout / 1000)

        'LANGUAGE CHOICE
        Me.tctrl_Parms.Enabled = True

        ' Choice 1 means the default language. Checking this button also runs its CheckedChanged
        ' handler, which empties and disables the language list.
        If GP_LanguageChoise = 1 Then
            Me.rbtn_UseDefaultLanguage.Checked = True
            Me.cbox_UseThisLanguage.Enabled = False
        End If

        ' Choice 2 means a language file. Directory.GetFiles raises an exception if
        ' spLanguageFolder does not exist.
        If GP_LanguageChoise = 2 Then
            Me.cbox_UseThisLanguage.Enabled = True
            Dim listOfLanguageFiles As String() = Directory.GetFiles(spLanguageFolder)
            Dim i As Integer

            ' With no files present the form falls back to choice 1 and locks both language
            ' controls. GP_LanguageChoise itself is changed here, before any save.
            If listOfLanguageFiles.Length = 0 Then
                GP_LanguageChoise = 1
                Me.rbtn_UseDefaultLanguage.Checked = True
                Me.rbtn_UseThisLanguage.Enabled = False
                Me.cbox_UseThisLanguage.Enabled = False
                Me.cbox_UseThisLanguage.Text = ""
            ElseIf listOfLanguageFiles.Length > 0 Then
                ' Checking this button runs its handler, which blanks the text and adds the files.
                ' The Clear that follows stops them from being listed twice, and the text set
                ' below must come after both steps.
                Me.rbtn_UseThisLanguage.Checked = True
                Me.cbox_UseThisLanguage.Items.Clear()
                For i = 0 To listOfLanguageFiles.Length - 1
                    Me.cbox_UseThisLanguage.Items.Add(FindFileName(listOfLanguageFiles(i), False).ToString)
                Next

                ' Set after the list is filled, so a stored name that matches a file shows as that
                ' entry.
                Me.cbox_UseThisLanguage.Text = GP_DefaultLanguageFile
            End If

        End If


        'to make tooltip not to disapear once mouse moves
        Me.lbl_Heading.Focus()

    End Sub

    ''' <summary>
    ''' Every caption comes from a txt global, so the form shows whatever strings were loaded before
    ''' it opened. Load calls this first.
    ''' </summary>
    Private Sub ApplyLanguage()
        Me.Text = txtF44T101

        Me.lbl_Heading.Text = txtF44T102
        Me.btn_ResetAll.Text = txtF44T111
        Me.btn_SaveAll.Text = txtF44T112
        Me.btn_Close.Text = txtComT002

        Me.gbox_NoOfLanes.Text = txtF44T116
        Me.Label6.Text = txtF44T117
        Me.Label7.Text = txtF44T118

        Me.gbox_FolderforPrintouts.Text = txtF44T120
        Me.btn_PrintFolder.Text = txtF44T121

        Me.gbox_FolderforBackupRestore.Text = txtF44T201
        Me.btn_BackupFolder.Text = txtF44T202

        Me.gbox_NoOfRaces.Text = txtF44T126
        Me.Label4.Text = txtF44T127
        Me.Label5.Text = txtF44T128

        Me.gbox_GPInfoCenter.Text = txtF44T131
        Me.Label9.Text = txtF44T132

        Me.gbox_NoOfSessions.Text = txtF44T141
        Me.rbtn_NoofSes_1.Text = txtF44T142
        Me.rbtn_NoofSes_2.Text = txtF44T143
        Me.rbtn_NoofSes_3.Text = txtF44T144
        Me.rbtn_NoofSes_4.Text = txtF44T145

        Me.gbox_TypeOfRaces.Text = txtF44T151
        Me.rbtn_RaceType_Int.Text = txtF44T152
        Me.rbtn_RaceType_Dom.Text = txtF44T153
        Me.rbtn_RaceType_Pony.Text = txtF44T154
        Me.rbtn_RaceType_Cust.Text = txtF44T155

        Me.gbox_NoOfFinales.Text = txtF44T161
        Me.rbtn_NumFinales_0.Text = txtF44T162
        Me.rbtn_NumFinales_1.Text = txtF44T163
        Me.rbtn_NumFinales_2.Text = txtF44T164

        Me.gbox_PaperSize.Text = txtF44T166
        Me.rbtn_PaperSizeA4.Text = txtF44T167
        Me.rbtn_PaperSizeLetter.Text = txtF44T168

        Me.gbox_TypeOfComp.Text = txtF44T171
        Me.rbtn_CompType_Individuals.Text = txtF44T172
        Me.rbtn_CompType_Pair.Text = txtF44T173
        Me.rbtn_CompType_Team.Text = txtF44T174

        Me.gbox_LengthOfComp.Text = txtF44T176
        Me.rbtn_CompLength_OneDay.Text = txtF44T177
        Me.rbtn_CompLength_TwoThreeDay.Text = txtF44T178

        Me.gbox_FtpOptions.Text = txtF44T181
        Me.Label1.Text = txtF44T182
        Me.Label2.Text = txtF44T183
        Me.Label3.Text = txtF44T184
        Me.chbox_FtpOptions_EnableSsl.Text = txtF44T185
        Me.chbox_FtpOptions_UsePassive.Text = txtF44T186
        Me.chbox_FtpOptions_UseBinary.Text = txtF44T187
        Me.chbox_FtpOptions_KeepAlive.Text = txtF44T188
        Me.Label8.Text = txtF44T189
    End Sub

    ''' <summary>
    ''' Copies every control into its global and then writes the file. CInt raises an exception on
    ''' non-numeric combo text, which stops the method before WriteGPFile; globals assigned on
    ''' earlier lines keep their new values.
    ''' </summary>
    Private Sub btn_SaveAll_Click(sender As Object, e As EventArgs) Handles btn_SaveAll.Click
        'SYSTEM PARAMETERS
        GP_PrintFolder = Me.tbox_PrintFolder.Text
        GP_Country = Me.cbox_GPInfoCenter_Country.Text

        GP_BackupFolder = Me.tbox_BackupFolder.Text

        'COMPETITION PARAMETERS
        If Me.rbtn_CompLength_OneDay.Checked Then GP_CompLength = "One"
        If Me.rbtn_CompLength_TwoThreeDay.Checked Then GP_CompLength = "Two/Three"

        If Me.rbtn_CompType_Team.Checked Then GP_CompType = "Team"
        If Me.rbtn_CompType_Pair.Checked Then GP_CompType = "Pair"
        If Me.rbtn_CompType_Individuals.Checked Then GP_CompType = "Ind"

        If Me.rbtn_NoofSes_1.Checked Then GP_NumSes = 1
        If Me.rbtn_NoofSes_2.Checked Then GP_NumSes = 2
        If Me.rbtn_NoofSes_3.Checked Then GP_NumSes = 3
        If Me.rbtn_NoofSes_4.Checked Then GP_NumSes = 4

        If Me.rbtn_NumFinales_0.Checked Then GP_NumFinales = 0
        If Me.rbtn_NumFinales_1.Checked Then GP_NumFinales = 1
        If Me.rbtn_NumFinales_2.Checked Then GP_NumFinales = 2

        GP_NumPreferedLanes = CInt(Me.cbox_Pref_NoofLanes.Text)
        GP_MaxNumLines = CInt(Me.cbox_Max_NoofLanes.Text)
        GP_NumRacesSes = CInt(Me.cbox_NumRacesSes.Text)
        GP_NumRacesFin = CInt(Me.cbox_NumRacesFin.Text)

        If Me.rbtn_RaceType_Dom.Checked Then GP_RaceType = "Dom"
        If Me.rbtn_RaceType_Int.Checked Then GP_RaceType = "Int"
        If Me.rbtn_RaceType_Cust.Checked Then GP_RaceType = "Cust"
        If Me.rbtn_RaceType_Pony.Checked Then GP_RaceType = "Pony"

        'LANGUAGE CHOICE
        If Me.rbtn_UseDefaultLanguage.Checked Then GP_LanguageChoise = 1
        ' The combo text is stored as typed or selected, and may be empty.
        If Me.rbtn_UseThisLanguage.Checked Then
            GP_LanguageChoise = 2
            GP_DefaultLanguageFile = Me.cbox_UseThisLanguage.Text
        End If

        'PAPER SIZE 
        If Me.rbtn_PaperSizeA4.Checked Then GP_PaperType = "A4"
        If Me.rbtn_PaperSizeLetter.Checked Then GP_PaperType = "Letter"


        'FTP SITE
        spFtpPublicPath = Me.tbox_FtpPublicPath.Text
        spFtpSite = Me.tbox_FtpSite.Text
        spFtpPwdVisible = Me.tbox_FtpSitePwd.Text
        spFtpEnableSsl = Me.chbox_FtpOptions_EnableSsl.Checked
        spFtpUsePassive = Me.chbox_FtpOptions_UsePassive.Checked
        spFtpUseBinary = Me.chbox_FtpOptions_UseBinary.Checked
        spFtpKeepAlive = Me.chbox_FtpOptions_KeepAlive.Checked
        ' Seconds entered by the user are stored as milliseconds. CInt rounds a fractional entry
        ' first, so "2.5" becomes 2 and is stored as 2000 (round-half-to-even).
        spFtpTimeout = CInt(Me.cbox_FtpOptions_TimeOut.Text) * 1000

        ' Runs after the visible password is updated and just before WriteGPFile, so the write
        ' sees all the new values.
        spFtpPwdEncrypted = EncryptFtpPassword(spFtpPwdVisible)
        WriteGPFile()

    End Sub

    ''' <summary>
    ''' Shows factory defaults in the controls without saving them. The only global changed is
    ''' GP_LanguageChoise, which is set at once.
    ''' </summary>
    Private Sub btn_ResetAll_Click(sender As Object, e As EventArgs) Handles btn_ResetAll.Click
        'SYSTEM PARAMETERS
        Me.tbox_PrintFolder.Text = GP_PrintFolder_FD
        Me.cbox_GPInfoCenter_Country.Text = GP_Country_FD
        Me.tbox_BackupFolder.Text = GP_BackupFolder_FD

        'COMPETITION PARAMETERS
        If GP_CompLength_FD = "One" Then Me.rbtn_CompLength_OneDay.Checked = True
        If GP_CompLength_FD = "Two/Three" Then Me.rbtn_CompLength_TwoThreeDay.Checked = True
        If GP_CompType_FD = "Team" Then Me.rbtn_CompType_Team.Checked = True
        If GP_CompType_FD = "Pair" Then Me.rbtn_CompType_Pair.Checked = True
        If GP_CompType_FD = "Ind" Then Me.rbtn_CompType_Individuals.Checked = True

        If GP_NumSes_FD = 1 Then Me.rbtn_NoofSes_1.Checked = True
        If GP_NumSes_FD = 2 Then Me.rbtn_NoofSes_2.Checked = True
        If GP_NumSes_FD = 3 Then Me.rbtn_NoofSes_3.Checked = True
        If GP_NumSes_FD = 4 Then Me.rbtn_NoofSes_4.Checked = True

        If GP_NumFinales_FD = 0 Then Me.rbtn_NumFinales_0.Checked = True
        If GP_NumFinales_FD = 1 Then Me.rbtn_NumFinales_1.Checked = True
        If GP_NumFinales_FD = 2 Then Me.rbtn_NumFinales_2.Checked = True

        Me.cbox_Pref_NoofLanes.Text = CStr(GP_NumPreferedLanes_FD)
        Me.cbox_Max_NoofLanes.Text = CStr(GP_MaxNumLines_FD)
        Me.cbox_NumRacesSes.Text = CStr(GP_NumRacesSes_FD)
        Me.cbox_NumRacesFin.Text = CStr(GP_NumRacesFin_FD)

        If GP_RaceType_FD = "Dom" Then Me.rbtn_RaceType_Dom.Checked = True
        If GP_RaceType_FD = "Int" Then Me.rbtn_RaceType_Int.Checked = True
        If GP_RaceType_FD = "Cust" Then Me.rbtn_RaceType_Cust.Checked = True
        If GP_RaceType_FD = "Pony" Then Me.rbtn_RaceType_Pony.Checked = True

        'LANGUAGE CHOICE
        GP_LanguageChoise = GP_LanguageChoise_FD
        ' Checking this runs its handler, which empties and disables the language list whatever
        ' the _FD language choice holds.
        Me.rbtn_UseDefaultLanguage.Checked = True

        If GP_PaperType_FD = "A4" Then Me.rbtn_PaperSizeA4.Checked = True
        If GP_PaperType_FD = "Letter" Then Me.rbtn_PaperSizeLetter.Checked = True

        'FTP SITE
        Me.tbox_FtpPublicPath.Text = spFtpPublicPath_FD
        Me.tbox_FtpSite.Text = spFtpSite_FD
        Me.tbox_FtpSitePwd.Text = spFtpPwdVisible_FD
        Me.chbox_FtpOptions_EnableSsl.Checked = spFtpEnableSsl_FD
        Me.chbox_FtpOptions_UsePassive.Checked = spFtpUsePassive_FD
        Me.chbox_FtpOptions_UseBinary.Checked = spFtpUseBinary_FD
        Me.chbox_FtpOptions_KeepAlive.Checked = spFtpKeepAlive_FD
        ' Same millisecond-to-second display as in Load.
        Me.cbox_FtpOptions_TimeOut.Text = CStr(spFtpTimeout_FD / 1000)

    End Sub

    ''' <summary>
    ''' Closes the form and then clears the FC2 reference.
    ''' </summary>
    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
        FC2 = Nothing
    End Sub

    Private Sub btn_PrintFolder_Click(sender As Object, e As EventArgs) Handles btn_PrintFolder.Click
        ' Starts browsing at the desktop with no preselected folder. Cancel leaves the text box as
        ' it was; any other result stores the path with a trailing backslash.
        Me.fbd_Print.RootFolder = System.Environment.SpecialFolder.Desktop
        Me.fbd_Print.SelectedPath = ""
        If Me.fbd_Print.ShowDialog <> DialogResult.Cancel Then
            Me.tbox_PrintFolder.Text = Me.fbd_Print.SelectedPath & "\"
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the print folder button, for the backup folder.
    ''' </summary>
    Private Sub btn_BackupFolder_Click(sender As Object, e As EventArgs) Handles btn_BackupFolder.Click
        Me.fbd_Backup.RootFolder = System.Environment.SpecialFolder.Desktop
        Me.fbd_Backup.SelectedPath = ""
        If Me.fbd_Backup.ShowDialog <> DialogResult.Cancel Then
            Me.tbox_BackupFolder.Text = Me.fbd_Backup.SelectedPath & "\"
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both checking and unchecking, so this also runs when the other
    ''' language option is chosen.
    ''' </summary>
    Private Sub rbtn_UseDefaultLanguage_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_UseDefaultLanguage.CheckedChanged
        Me.cbox_UseThisLanguage.Items.Clear()
        Me.cbox_UseThisLanguage.Text = ""
        Me.cbox_UseThisLanguage.Enabled = False
    End Sub

    ''' <summary>
    ''' Enables the list and adds every file in the language folder as a name from FindFileName. The
    ''' items already in the list are kept, because this handler does not clear it.
    ''' </summary>
    Private Sub rbtn_UseThisLanguage_CheckedChanged(sender As Object, e As EventArgs) Handles rbtn_UseThisLanguage.CheckedChanged
        Me.cbox_UseThisLanguage.Enabled = True
        Me.cbox_UseThisLanguage.Text = ""
        Dim listOfLanguageFiles As String() = Directory.GetFiles(spLanguageFolder)
        Dim i As Integer
        For i = 0 To listOfLanguageFiles.Length - 1
            Me.cbox_UseThisLanguage.Items.Add(FindFileName(listOfLanguageFiles(i), False).ToString)
        Next
    End Sub

    ''' <summary>
    ''' Shows a confirmation only while sp_TestDataInput is set. It then moves focus back to the
    ''' heading, as Load does.
    ''' </summary>
    Private Sub RegistrateUserInput()
        If sp_TestDataInput Then MsgBox("Data Change has been registrated")
        Me.lbl_Heading.Focus()
    End Sub

    ''' <summary>
    ''' Each of the four number combos sends its selection change through RegistrateUserInput.
    ''' </summary>
    Private Sub cbox_Pref_NoofLanes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbox_Pref_NoofLanes.SelectedIndexChanged
        RegistrateUserInput()
    End Sub

    Private Sub cbox_Max_NoofLanes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbox_Max_NoofLanes.SelectedIndexChanged
        RegistrateUserInput()
    End Sub

    Private Sub cbox_NumRacesSes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbox_NumRacesSes.SelectedIndexChanged
        RegistrateUserInput()
    End Sub

    Private Sub cbox_NumRacesFin_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbox_NumRacesFin.SelectedIndexChanged
        RegistrateUserInput()
    End Sub

    ''' <summary>
    ''' ResizeEnd is raised when the user finishes dragging the window, not on every size step, so
    ''' the layout is redone once per drag.
    ''' </summary>
    Private Sub frm_GlobalParameters_ResizeEnd(sender As Object, e As EventArgs) Handles MyBase.ResizeEnd
        ReSizeEverything()
    End Sub

    ''' <summary>
    ''' Keeps Save at the top-right corner 20 pixels from the edge, Close 10 pixels below it and
    ''' Reset to the left of Save. For example, with a client width of 1000 and 100-wide buttons,
    ''' Save and Close sit at x 880 and Reset at x 760.
    ''' </summary>
    Private Sub ReSizeEverything()
        Me.btn_SaveAll.Location = New Point(Me.ClientRectangle.Width - btn_SaveAll.Width - 20, 15)
        Me.btn_Close.Location = New Point(Me.ClientRectangle.Width - btn_Close.Width - 20, 15 + btn_SaveAll.Height + 10)
        Me.btn_ResetAll.Location = New Point(Me.ClientRectangle.Width - btn_ResetAll.Width - 20 - btn_SaveAll.Width - 20, 15)

        ' The tab control fills the client area minus the margins. A client area 700 high gives
        ' 700 - 80 - 10 = 610.
        tctrl_Parms.Width = Me.ClientRectangle.Width - TabControlMargin - TabControlMargin
        tctrl_Parms.Height = Me.ClientRectangle.Height - TabControlMarginTop - TabControlMargin

        ' Each of the two tab headers is made about half the control's width. For example, a width
        ' of 980 gives headers 488 wide.
        Dim PagesWidth As Integer = CInt(tctrl_Parms.Width / 2)
        tctrl_Parms.ItemSize = New Size(PagesWidth - 2, 25)

        Dim c2 As Control
        For Each c2 In tpg_1.Controls
            If TypeOf c2 Is GroupBox Then
                ' Boxes get the tab control's client width minus 40, which leaves 20 pixels on
                ' each side given the left offset of 20 used in Load.
                c2.Width = CInt(Me.tctrl_Parms.ClientRectangle.Width - 40)
            End If
        Next

        For Each c2 In tpg_2.Controls
            If TypeOf c2 Is GroupBox Then
                c2.Width = CInt(Me.tctrl_Parms.ClientRectangle.Width - 40)
            End If
        Next

    End Sub


End Class
