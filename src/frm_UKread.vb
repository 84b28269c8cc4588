Public Class frm_UKread
    'svar fra form her må inn i variabler (ByVal): WhatRowsToRead, DataType, ColunmLetter
    Dim wrk_DataType() As Boolean               'True = denne kolonna er med
    Dim wrk_ColunmLetter() As String            'kolonnebokstaven i Excel arket
    Dim wrk_WhatRowsToRead() As Integer
    'wrk_WhatRowsToRead(1) = 1/2: les til tom rad/angitte rader
    'wrk_WhatRowsToRead(2) = ant rader å hoppe over (0/1) ved 1= les til tom rad
    'wrk_WhatRowsToRead(2) = start rad ved 2= bestemte rader
    'wrk_WhatRowsToRead(3) = slutt rad ved 2= bestemte rader

    Dim chbox_DataType() As CheckBox        'array of CheckBoxes for DataType
    Dim cbox_ColunmLetter() As ComboBox     'array of ComboBoxes for ColunmLetter
    ''' <summary>
    ''' Index 0 holds a filler so that ArrayLetter(I) is the I-th letter. For example, box 3
    ''' defaults to "C".
    ''' </summary>
    Dim ArrayLetter() As String = "x.A.B.C.D.E.F.G.H.I.J.K.L.M.N.O.P.Q.R.S.T.U.V.W.X.Y.Z".Split("."c)   'array av bokstaver A..Z

    Dim NumBoxes As Integer      'how manu CheckBoxes/ComboBoxes (depend of CompType)
    Dim StartX1 As Integer      'toppen av første chbox (dataType), x-val
    Dim StartX2 As Integer      'toppen av første cbox (ColunmLetter), x-val
    Dim StartY As Integer       'toppen av første chbox, x-val
    Dim IndexY As Integer       'avstand mellom to påfølgende chbox (0f y-verdi)

    Public Sub New(ByVal new_DataType() As Boolean, ByVal new_ColunmLetter() As String, ByVal new_WhatRowsToRead() As Integer)
        InitializeComponent()
        ' Arrays are reference types, so these fields share the caller's arrays. btn_OK_Click
        ' writes the results straight into them, and the caller reads them after the dialog
        ' closes.
        wrk_DataType = new_DataType
        wrk_ColunmLetter = new_ColunmLetter
        wrk_WhatRowsToRead = new_WhatRowsToRead
    End Sub

    Private Sub UKread_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'setter opp chbox og cbox for UKread form for å lese dataType og ColunmLetter
        Dim I As Integer
        Dim J As Integer


        StartX1 = 100        'toppen av første chbox (dataType), x-val
        StartX2 = 250      'toppen av første cbox (ColunmLetter), x-val
        StartY = 75       'toppen av første chbox, x-val
        IndexY = 30        'avstand mellom to påfølgende chbox (0f y-verdi)

        ' Comp.Type must be one of these three. Every later step indexes boxes 1 to 3 at least,
        ' and NumBoxes is only set here.
        Select Case Comp.Type
            Case "Ind"
                NumBoxes = 3
            Case "Pair"
                NumBoxes = 6
            Case "Team"
                NumBoxes = 13
        End Select

        'Initialiser checkBoxes
        ReDim chbox_DataType(NumBoxes)
        ' Index 0 of both arrays is never used; boxes run 1..NumBoxes. The caller's wrk_DataType
        ' and wrk_ColunmLetter need at least NumBoxes + 1 slots, and wrk_WhatRowsToRead needs 4.
        ReDim cbox_ColunmLetter(NumBoxes)
        lbl_InfoType.Location = New Point(StartX1, StartY - 10)
        lbl_ColumnLetter.Location = New Point(StartX2, lbl_InfoType.Location.Y)
        'ArrayLetter = {0x, 1A, 2B..}
        For I = 1 To NumBoxes
            'calculate location and add a new checkbox (chbox_DataType)
            chbox_DataType(I) = New CheckBox
            chbox_DataType(I).Location = New Point(StartX1, StartY + (IndexY * I))
            ' The index is stored as the control name. The handlers read it back with CInt, so the
            ' name must stay a plain number.
            chbox_DataType(I).Name = I
            AddHandler chbox_DataType(I).CheckedChanged, AddressOf Handler_chbox_DataType_CheckedChanged
            Controls.Add(chbox_DataType(I))

            'calculate location and add a new combobox (cbox_ColunmLetter)
            cbox_ColunmLetter(I) = New ComboBox
            cbox_ColunmLetter(I).Location = New Point(StartX2, StartY + (IndexY * I))
            cbox_ColunmLetter(I).Name = I
            cbox_ColunmLetter(I).Width = 45     'bokstavcomboboksen skal være smalere
            AddHandler cbox_ColunmLetter(I).SelectedIndexChanged, AddressOf Handler_cbox_ColunmLetter_SelectedIndexChanged
            Controls.Add(cbox_ColunmLetter(I))
            'populate the comboboxes for all available letters...
            cbox_ColunmLetter(I).Items.Clear()          'clear all items
            If I > 1 Then       'må fylles inn "A.B.C.D.." i comboboxen
                ' Only B up to the NumBoxes-th letter are offered; Pair gets B..F. DropDown style
                ' still lets the user type any other letter.
                For J = 2 To NumBoxes       'start at 2=B since 1=A for first name is previosly defined
                    cbox_ColunmLetter(I).Items.Add(ArrayLetter(J))
                Next
                cbox_ColunmLetter(I).DropDownStyle = ComboBoxStyle.DropDown
            End If
        Next

        'default setting for RiderName/PairName in column A
        'make a 1:1 correspondence between checkBox DataType and comboBox ColunmLetter
        chbox_DataType(1).Checked = True    'must be checked to use this program...
        ' With AutoCheck off, box 1 stays checked. Its letter box stays visible and is always
        ' validated.
        chbox_DataType(1).AutoCheck = False     'cannot change status (always True)

        ' The item is added before Text is set, so "A" is a listed value of the DropDownList.
        cbox_ColunmLetter(1).Items.Add("A")     'can only be A for RiderName/PairName/TeamName
        cbox_ColunmLetter(1).Text = "A"         'can only be A for RiderName/PairName/TeamName
        cbox_ColunmLetter(1).DropDownStyle = ComboBoxStyle.DropDownList 'can only read, not write for only a single letter in box

        Select Case Comp.Type
            Case "Ind"
                chbox_DataType(1).Text = "Rider Name"
            Case "Pair"
                chbox_DataType(1).Text = "Pair Name"
            Case "Team"
                chbox_DataType(1).Text = "Team Name"
        End Select

        chbox_DataType(2).Text = "Riding Colour"    'not mandatory
        'change name of chboxes 3.. for each competition type
        Select Case Comp.Type
            Case "Ind"
                chbox_DataType(3).Text = "Pony Name"
            Case "Pair"
                chbox_DataType(3).Text = "1. Rider Name"
                chbox_DataType(4).Text = "1. Pony Name"
                chbox_DataType(5).Text = "2. Rider Name"
                chbox_DataType(6).Text = "2. Pony Name"
            Case "Team"
                chbox_DataType(3).Text = "Trainer Name"
                chbox_DataType(4).Text = "1. Rider Name"
                chbox_DataType(5).Text = "1. Pony Name"
                chbox_DataType(6).Text = "2. Rider Name"
                chbox_DataType(7).Text = "2. Pony Name"
                chbox_DataType(8).Text = "3. Rider Name"
                chbox_DataType(9).Text = "3. Pony Name"
                chbox_DataType(10).Text = "4. Rider Name"
                chbox_DataType(11).Text = "4. Pony Name"
                chbox_DataType(12).Text = "5. Rider Name"
                chbox_DataType(13).Text = "5. Pony Name"
        End Select

        'deaktiver checkbox 2.. og skjul comboboxene
        For I = 2 To NumBoxes
            ' A new box is already unchecked, so this fires no CheckedChanged. The next line hides
            ' the letter box directly for that reason.
            chbox_DataType(I).Checked = False
            cbox_ColunmLetter(I).Visible = False
        Next

        ' This fires rbtn_ReadUntilEmpty_CheckedChanged, which sets which row controls are visible
        ' at start.
        rbtn_ReadUntilEmpty.Checked = True      'default is To empty Row

    End Sub

    Private Sub Handler_chbox_DataType_CheckedChanged(ByVal Sender As Object, ByVal e As EventArgs)
        'En sjekkboks er skrudd av/på, aktiver eller deaktiver bokstavsjekkboksen
        Dim I As Integer
        I = CInt(CType(Sender, CheckBox).Name)    'hvilken chbox som er trykket, name is index in array
        If chbox_DataType(I).Checked Then   'nå er chBox checked...
            cbox_ColunmLetter(I).Visible = True     'vis
            ' Checking a box resets its letter to the default for its position, overwriting any
            ' letter typed before.
            cbox_ColunmLetter(I).Text = ArrayLetter(I)
        Else    'nå er chBox unchecked
            cbox_ColunmLetter(I).Visible = False      'ikke vis
            ' An empty text here is what lets btn_OK_Click skip this entry when copying letters
            ' back.
            cbox_ColunmLetter(I).Text = ""
        End If
    End Sub

    Private Sub Handler_cbox_ColunmLetter_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)
        'sett focus på riktig chbox
        Dim I As Integer
        I = CInt(CType(Sender, ComboBox).Name)    'hvilken cbox som er endret, name is index in array
        chbox_DataType(I).Focus()               'sett focus på chbox når C>4 i Excel arket
    End Sub

    Private Sub Handler_cbox_ColunmLetter_TextChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Dim I As Integer
        I = CInt(CType(Sender, ComboBox).Name)    'hvilken cbox som er endret, name is index in array
    End Sub

    Private Sub btn_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectAll.Click
        Dim I As Integer
        ' Only boxes that change state fire CheckedChanged. Boxes already checked keep their
        ' current letter.
        For I = 2 To NumBoxes
            chbox_DataType(I).Checked = True
            'CheckedChanged handler will activate combobox A-Z
        Next
    End Sub


    Private Sub btn_DeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeselectAll.Click
        Dim I As Integer
        For I = 2 To NumBoxes
            chbox_DataType(I).Checked = False
            'CheckedChanged handler will deactivate combobox A-Z
        Next
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        'Bruker har tastet Ok knappen
        'programmet sjekker input og gir feilmelding hvis data ikke er OK
        Dim caption As String       'bakgrunnsteksten
        Dim prompt As String        'sammensatt hovedteksten i feltmeldingen
        Dim prompttemp As String    'delekstring av promp
        Dim line1 As String         'første del av hovteksten
        Dim line2 As String         'andre del av hovteksten

        Dim I As Integer
        Dim J As Integer

        caption = "Invalid Column Identifier"
        line1 = "Please verify and correct the column identifiers that you have entered." & vbNewLine
        line2 = "All column identifiers must be single letters from A to Z."

        'sjekk først at alle bokser (visible=True) har en bokstav
        For I = 1 To NumBoxes
            ' The empty check must run first. The length check and the Char conversion below
            ' assume at least one character.
            If cbox_ColunmLetter(I).Visible Then    'er cbox aktiv/visible
                If Len(cbox_ColunmLetter(I).Text) = 0 Then     'uten bokstav identifikasjon
                    prompttemp = "Info Type <" & chbox_DataType(I).Text & "> has no column identifier." & vbNewLine & vbNewLine

                    prompt = prompttemp & line1 & line2
                    MsgBox(prompt, MsgBoxStyle.Information, caption)
                    Exit Sub
                End If
            End If
        Next

        'sjekk at alle bokser er single character
        For I = 1 To NumBoxes
            If cbox_ColunmLetter(I).Visible Then    'er cbox aktiv/visible
                If Len(cbox_ColunmLetter(I).Text) > 1 Then   'over en char
                    prompttemp = "Column identifier for Info Type <" & chbox_DataType(I).Text & "> has more than one character." & vbNewLine & vbNewLine

                    prompt = prompttemp & line1 & line2
                    MsgBox(prompt, MsgBoxStyle.Information, caption)

                    Exit Sub
                End If
            End If
        Next

        'sjekk at alle bokser er letters
        For I = 1 To NumBoxes
            If cbox_ColunmLetter(I).Visible Then    'er cbox aktiv/visible
                ' Only A to Z, in either case, is accepted. The text is passed
                ' back as typed.
                If "ABCDEFGHIJKLMNOPQRSTUVWXYZ".IndexOf(CType(UCase(cbox_ColunmLetter(I).Text), Char)) < 0 Then   'ikke en bokstav
                    prompttemp = "Column identifier for Info Type <" & chbox_DataType(I).Text & "> is not a letter." & vbNewLine & vbNewLine

                    prompt = prompttemp & line1 & line2
                    MsgBox(prompt, MsgBoxStyle.Information, caption)
                    Exit Sub
                End If
            End If
        Next


        'sjekk at hver bokstav bare er med i en boks
        For I = 1 To NumBoxes
            ' Each pair is compared in both orders. The first duplicate found is reported and the
            ' dialog stays open.
            For J = 1 To NumBoxes
                If cbox_ColunmLetter(I).Visible And cbox_ColunmLetter(J).Visible Then    'er begge cbox aktive/visible og
                    If I <> J Then       'ulikt I og J
                        If cbox_ColunmLetter(I).Text = cbox_ColunmLetter(J).Text Then  'samme tekststreng i ulike bokser
                            prompttemp = "The column letter " & cbox_ColunmLetter(I).Text & " is selected more than once." & vbNewLine & vbNewLine

                            prompt = prompttemp & line1 & line2
                            MsgBox(prompt, MsgBoxStyle.Information, caption)
                            Exit Sub
                        End If
                    End If
                End If
            Next
        Next

        If rbtn_ReadTheseLines.Checked Then
            'Bruker vil lese angitte rader
            If (GPC_StrToInt(tbox_RowFrom.Text) <= 0) Or (GPC_StrToInt(tbox_RowTo.Text) <= 0) Then
                MsgBox("Et av feltenne er tomme")
                Exit Sub
            Else
                ' For example, from 2 to 10 passes, while from 10 to 2 is rejected.
                If GPC_StrToInt(tbox_RowFrom.Text) > GPC_StrToInt(tbox_RowTo.Text) Then
                    MsgBox("<>")
                    Exit Sub
                End If
            End If
        End If

        'sjekkene er nå bestått....alle bokser visible er korrekt identifisert
        For I = 2 To NumBoxes  '1 = RiderName/PairName/TeamName

            ' Box 1 is never written back; the caller's entry 1 keeps whatever value it had.
            wrk_DataType(I) = chbox_DataType(I).Checked     'boolean status
            ' An unchecked box has empty text, so the caller's earlier letter for it is left in
            ' place.
            If cbox_ColunmLetter(I).Text <> "" Then         'kan være tomt selv om checked chbox
                wrk_ColunmLetter(I) = cbox_ColunmLetter(I).Text 'Letter setting
            End If
        Next

        'hvilke rader å lese - leser til tomme rad
        If rbtn_ReadUntilEmpty.Checked Then
            ' Encoding: (1)=1 means read until an empty row, and (2) is the number of header rows
            ' to skip. For example, with the header box checked: (1)=1, (2)=1. Element (3) is not
            ' written in this mode.
            wrk_WhatRowsToRead(1) = 1       'Leser til tom rad
            If chbox_UseHeader.Checked Then     'begynner lesing ved rad 2
                wrk_WhatRowsToRead(2) = 1
            Else    'begynner lesing ved rad 1
                wrk_WhatRowsToRead(2) = 0
            End If
        End If
        'hvilke rader å lese - leser gitte rader
        If rbtn_ReadTheseLines.Checked Then
            ' Encoding: (1)=2 means fixed rows, (2) is the first row and (3) is the last.
            wrk_WhatRowsToRead(1) = 2       'angitte heltall i Form
            wrk_WhatRowsToRead(2) = CInt(tbox_RowFrom.Text)     'start rad
            wrk_WhatRowsToRead(3) = CInt(tbox_RowTo.Text)       'slutt rad
        End If

        ' Setting DialogResult closes a modal dialog. Every failed check exits before this line,
        ' so the dialog stays open for corrections.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' Nothing is written to the caller's arrays on this path.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub rbtn_ReadUntilEmpty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_ReadUntilEmpty.CheckedChanged
        'vis chbox_UseHeader og skjul andre Labels
        chbox_UseHeader.Visible = True
        ' Both radio handlers fire when the choice switches, so each one must set every row
        ' control it governs.
        lbl_From.Visible = False
        lbl_To.Visible = False
        tbox_RowFrom.Visible = False
        tbox_RowTo.Visible = False
    End Sub

    Private Sub rbtn_ReadTheseLines_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtn_ReadTheseLines.CheckedChanged
        'vis tbox_RowFrom og tbox_RowTo og skjul chbox_UseHeader
        lbl_From.Visible = True
        lbl_To.Visible = True
        tbox_RowFrom.Visible = True
        tbox_RowTo.Visible = True
        chbox_UseHeader.Visible = False
    End Sub
End Class
