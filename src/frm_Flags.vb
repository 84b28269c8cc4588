' Shows every PNG in spNationalFlagsFolder as a clickable flag tile and hands the chosen one back.
' On load, CreateControls2 builds a GroupBox holding a PictureBox for each file, indexed alike in
' four parallel arrays, and lays the tiles out six per row in two sections split by the
' MembersOfIMGA lookup. The load handler then sizes the panel and form from those tiles, so
' CreateControls2 must run first. A click on a tile or its picture stores that file's base name in
' the form's AccessibleName and closes with OK, and disposing the form frees the flag images.
Imports System.IO

Public Class frm_Flags

    Dim Nation() As GroupBox
    Dim NationalFlag() As PictureBox
    Dim NationName() As String
    Dim FlagFileName() As String
    ''' <summary>
    ''' Keyed by the spaced nation name; only its keys are read, to choose which section a tile goes
    ''' in.
    ''' </summary>
    Dim MembersOfIMGA As New Dictionary(Of String, String)

    Private Sub frm_Flags_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        AutoScroll = True
        pnl_Flags.AutoScroll = True
        pnl_Flags.BackColor = Color.Azure

        lbl_MembersOfIMGA.Font = New Font("Arial", 16, FontStyle.Italic Or FontStyle.Bold)
        lbl_NonMembersOfIMGA.Font = New Font("Arial", 16, FontStyle.Italic Or FontStyle.Bold)


        lbl_Heading.Text = "Select a National Flag"
        lbl_Heading.Font = New Font("Microsoft Sans Serif", 20, FontStyle.Italic Or FontStyle.Bold)
        lbl_Heading.Location = New Point(20, 20)

        lbl_InfoText.Text = "Please select a National Flag below by clicking on it. It will then be assigned to the current Team, Pair or Rider."
        lbl_InfoText.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Italic Or FontStyle.Bold)
        lbl_InfoText.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 10)

        CreateControls2()

        ' Six tiles per row with 30-pixel gaps: 30 + 6 × (163 + 30) + 30 = 1218. Reads Nation(1),
        ' so at least two flag files are needed.
        pnl_Flags.Width = 30 + 6 * (Nation(1).Width + 30) + 30

        Me.Location = New Point(50, 50)
        Me.Width = pnl_Flags.Width + 20

        Me.Height = F0.Height - 100

        ' The panel fills the form below the info label, leaving 100 pixels at the bottom.
        pnl_Flags.Height = Me.Height - lbl_InfoText.Location.Y - lbl_InfoText.Height - 80 - 20

        btn_Cancel.Size = New System.Drawing.Size(100, 60)
        btn_Cancel.Location = New Point(Me.Width - btn_Cancel.Width - 40, 20)
        btn_Cancel.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Italic Or FontStyle.Bold)
    End Sub

    Private Sub frm_Flags_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        lbl_MembersOfIMGA.Focus()
    End Sub

    Private Sub frm_Flags_Disposed(sender As System.Object, e As System.EventArgs) Handles Me.Disposed
        ' Covers a form disposed before Load ran, when the arrays were never created.
        If NationalFlag Is Nothing Then Return
        For Each FlagBox As PictureBox In NationalFlag
            If FlagBox IsNot Nothing AndAlso FlagBox.Image IsNot Nothing Then
                FlagBox.Image.Dispose()
            End If
        Next
    End Sub


    Sub CreateControls2()

        Dim LastFile As Integer
        Dim FullPathFileName, NationName_i As String
        Dim XposA, YposA, XposB, YposB, PicWidth, PicHeight, Padding, PicPercent As Integer

        Dim nn, mm As Integer
        Dim XPos, YPos As Integer
        Dim xWidth As Integer
        Dim xSepX As Integer

        Dim sImageFiles() As String = Directory.GetFiles(spNationalFlagsFolder, "*.png")

        LastFile = sImageFiles.Count - 1

        ' The four arrays share one index per file, and that index is also stored in each
        ' control's AccessibleName.
        ReDim Nation(LastFile)
        ReDim NationalFlag(LastFile)
        ReDim NationName(LastFile)
        ReDim FlagFileName(LastFile)

        PicPercent = 70
        ' Tiles are 70% of a 204×120 base: 204 × 70 / 100 = 142.8, which the Integer assignment
        ' rounds to 143, and the height is 84.
        PicWidth = 204 * PicPercent / 100
        PicHeight = 120 * PicPercent / 100

        XposA = 10
        XposB = 10
        YposA = 40
        YposB = 10

        Padding = 10  ' inside border

        nn = 0

        For Each FullPathFileName In sImageFiles

            NationName(nn) = Replace(System.IO.Path.GetFileNameWithoutExtension(FullPathFileName), "_", " ")
            ' The base name keeps its underscores and is what gets handed back, while NationName
            ' holds the spaced form used for captions and lookups.
            FlagFileName(nn) = System.IO.Path.GetFileNameWithoutExtension(FullPathFileName)

            ' Create and add new controls to control array ..............
            Nation(nn) = New GroupBox
            ' The integer index becomes a string here, and the click handlers turn it back with
            ' CInt.
            Nation(nn).AccessibleName = nn
            ' 10 + 143 + 10 = 163 wide and 40 + 84 + 10 = 134 high, leaving room above the picture
            ' for the caption.
            Nation(nn).Size = New Size(XposA + PicWidth + XposB, YposA + PicHeight + YposB)
            Nation(nn).BackColor = Color.Azure
            Nation(nn).TabIndex = nn + 1000
            Nation(nn).Text = NationName(nn)
            Nation(nn).Font = New Font(Nation(nn).Font.FontFamily, 11, FontStyle.Italic Or FontStyle.Bold)
            AddHandler Nation(nn).Click, AddressOf Handler_Nation_Click
            pnl_Flags.Controls.Add(Nation(nn))

            NationalFlag(nn) = New PictureBox
            NationalFlag(nn).AccessibleName = nn
            NationalFlag(nn).Size = New Size(PicWidth, PicHeight)
            NationalFlag(nn).Location = New Point(XposA, YposA)
            ' The image is copied and the file-backed bitmap is disposed at once, so the PNG is
            ' not held open while the form is alive.
            Using FileBitmap As New Bitmap(FullPathFileName)
                NationalFlag(nn).Image = New Bitmap(FileBitmap)
            End Using
            NationalFlag(nn).BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            NationalFlag(nn).SizeMode = PictureBoxSizeMode.StretchImage
            NationalFlag(nn).TabIndex = nn
            AddHandler NationalFlag(nn).Click, AddressOf Handler_NationalFlag_Click

            Nation(nn).Controls.Add(NationalFlag(nn))

            ' End create and add new controls .............

            nn += 1
        Next

        '*********************************************************************

        mm = 0

        xWidth = 30
        xSepX = 30

        ' Position the NationNames(x) arrays .......................................................................................

        XPos = xWidth
        YPos = 10
        nn = 0
        mm = 0

        ' Show members of IMGA ......................................................................................................
        lbl_MembersOfIMGA.Location = New Point(XPos, YPos)
        YPos += lbl_MembersOfIMGA.Height + 20
        ' nn follows the array index for every name, while mm counts the tiles placed in the
        ' current row.
        For Each NationName_i In NationName  ' all the nations that do exist as flags

            If MembersOfIMGA.ContainsKey(NationName_i) Then

                mm += 1

                ' A seventh tile wraps: mm restarts at 1, X returns to 30 and Y drops by 40 + 84 +
                ' 10 + 30 = 164. Otherwise X moves on by 163 + 30 = 193.
                If mm > 6 Then
                    mm = 1
                    XPos = xWidth
                    YPos += YposA + PicHeight + YposB + xWidth
                End If

                Nation(nn).Location = New Point(XPos, YPos)
                XPos += XposA + PicWidth + XposB + xSepX

            End If

            nn += 1
        Next


        ' Show to non members of IMGA ...............................................................................................
        nn = 0
        mm = 0

        XPos = xWidth
        ' Moves below the last member row by one tile height plus 50.
        YPos += Nation(1).Height + 50
        lbl_NonMembersOfIMGA.Location = New Point(XPos, YPos)
        YPos += lbl_NonMembersOfIMGA.Height + 20
        For Each NationName_i In NationName  ' all the nations that do exist as flags

            If MembersOfIMGA.ContainsKey(NationName_i) = False Then
                mm += 1

                If mm > 6 Then
                    mm = 1
                    XPos = xWidth
                    YPos += YposA + PicHeight + YposB + xWidth
                End If

                Nation(nn).Location = New Point(XPos, YPos)
                XPos += XposA + PicWidth + XposB + xSepX

            End If

            nn += 1
        Next

    End Sub


    Private Sub Handler_Nation_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Dim pX As Integer = CInt(CType(Sender, GroupBox).AccessibleName)
        AssignNationalFlag(pX)
    End Sub

    Private Sub Handler_NationalFlag_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Dim pX As Integer = CInt(CType(Sender, PictureBox).AccessibleName)
        AssignNationalFlag(pX)
    End Sub

    ''' <summary>
    ''' The chosen base name is left on the form, next to DialogResult OK, for whoever showed the
    ''' dialog.
    ''' </summary>
    Private Sub AssignNationalFlag(ByVal cX As Integer)
        Me.AccessibleName = FlagFileName(cX)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
