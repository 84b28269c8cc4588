''' <summary>
''' Field initialisers below read CC(1), so CC(1) must exist before this form is constructed.
''' </summary>
Public Class frm_WorkerP
    'This screen allows a non admin user of this software to change teh number of lines for each heat and final for a competition
    'Whereas the main season screen restricts the number of heats to the same for each session the finals allow a different number for each heat

#Region "Declare Variables"
    'Local Variables
    '---------------
    Dim tmpFinalType As Integer                 'Type of final being printed
    ''' <summary>
    ''' Refers to the caller's array passed to New, so values written in btn_OK_Click reach the
    ''' caller.
    ''' </summary>
    Dim tmpNumHeats() As Integer                'Number of Heats in each session
    Dim tmpNumLines(,) As Integer               'Number of lines in each Heat

    Dim CompName As String                      'Name of the event/competition 
    Dim CompPlace As String                     'Place the event/competition is being held
    Dim CompDate As String                      'Date[s] the event/competition is being held"
    Dim CompType As String                      'Nature of Data - Either TimeTrial or Championships

    Dim NumSessions As Integer                  'Number of Sessions
    Dim NumSemiFinals As Integer                'Number of Semi Final Heats
    Dim NumFinals As Integer                    'Number of Final Heats

    Dim NumHeats() As Integer                   'Number of heats in each Session
    Dim NumLines(,) As Integer                  'Number of lines ion each heat

    'Variables for Final Redesign
    Dim FirstSession As Integer = spFirstSession                'First Session Number
    Dim LastSession As Integer = CC(1).LastSession              'Last Session Number
    Dim FirstSemiFinal As Integer = CC(1).FirstSemiFinal        'First Semi Final
    Dim LastSemiFinal As Integer = CC(1).LastSemiFinal          'Last Semi Final
    Dim FirstFinal As Integer = CC(1).FirstFinal                'First Final
    Dim LastFinal As Integer = CC(1).LastFinal                  'Last Final

    'Local Variables used in the Groupbox Sequences
    Dim lbl_SemiFinalName() As Label                            'Array of the SemiFinal Names
    Dim lbl_FinalName() As Label                                'Array of the Final Names
    Dim cbox_NofSemiFinalLines() As ComboBox                    'Array of the Number of lines for the Semi Final
    Dim cbox_NofFinalLines() As ComboBox                        'Array of the Number of lines for the final
    Dim FinalLetter() As String                                 'Array with Letters A, B, C .. 
    Dim FinalLetterR() As String                                'Array with Reversed Letters A, B, C .. 

    Dim NumAdds As Integer                                      'Number of Dynamic Forms Fields Added
    Dim MaxUsedSessions As Integer                              'Index of Utilized Session in Control Arrays
    Dim MaxUsedHeats As Integer                                 'Index of Utilized Heats in Control Arrays
    Dim MaxUsedLines As Integer                                 'Index of Utilized Lines in Control Arrays
#End Region

#Region "Initialisation"
    ''' <summary>
    ''' The arrays are kept by reference. OK writes the chosen heat counts and line counts straight
    ''' into them.
    ''' </summary>
    Public Sub New(ByVal FinalType As Integer, ByRef NumHeats() As Integer, ByRef NumLines(,) As Integer)
        ' This call is required by the designer.

        InitializeComponent()
        tmpFinalType = FinalType
        tmpNumHeats = NumHeats
        tmpNumLines = NumLines
        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

    Private Sub frm_WorkerP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s1, s2, s3 As String

        'Initialise Variables
        CompName = Comp.Name
        CompPlace = Comp.Location
        CompDate = Comp.Duration
        CompType = Comp.Type

        NumSessions = Comp.NumSessions
        NumSemiFinals = Comp.NumSemiFinals
        NumFinals = Comp.NumFinals

        ' Index 0 is left unused. Sessions run from 1 to NumSessions.
        ReDim NumHeats(NumSessions)

        For k As Integer = 1 To NumSessions
            NumHeats(k) = CC(1).NumHeats(k)
        Next

        ' The second bound is the first session's heat count, so no session may have more heats
        ' than that.
        ReDim NumLines(NumSessions, NumHeats(FirstSession))

        For s As Integer = 1 To NumSessions
            For h As Integer = 1 To NumHeats(s)
                NumLines(s, h) = CC(1).NumLines(s, h)
            Next
        Next

        'Initialise the form controls
        Me.Text = "Please Specify the number of lines for the finals..."            'Title for Window

        'Put message under banner at top
        tbox_Info.ReadOnly = True                                               'Ensure the Textbox can't be edited
        tbox_Info.TabStop = False                                               'Remove Tab Stop

        s1 = "The correct number of lines in the finals have not yet been defined on the Online Score Sheets screen.."
        s2 = "Please input the planned nummber of lines in the boxes below and then press the OK button to proceed to the main screen."
        s3 = "If you later specify a different number of lines on the Online Score Sheets screen then you should reprint this list."
        tbox_Info.Text = s1 & vbCrLf & vbCrLf & s2 & vbCrLf & vbCrLf & s3

        'Create the GroupBoxes containing controls for Number of Lines per heat and final
        '--------------------------------------------------------------------------------
        CreateGroupboxHeatLinesFinals()
    End Sub

    ''' <summary>
    ''' Builds one label and one drop-down per heat: a semi-final column when tmpFinalType is 3,
    ''' then a finals column. Heat x sits at row offset x * BoxHeight. For example, x = 2 puts the
    ''' label at Y 190 and the drop-down at Y 185.
    ''' </summary>
    Private Sub CreateGroupboxHeatLinesFinals()

        Dim x, C, HorSpaceBox, HorSpaceLabel, HorSpaceCombo, WidthLabel As Integer
        Dim WidthCombo, BoxHeight, HorSpaceBox2a, HorSpaceBox2b As Integer
        Dim TopStart, gbox_BaseLeftM, FinYStart As Integer
        Dim s, h As Integer


        'Initialize the position positions
        x = 0
        C = 0                                                                       'First Heading, Initialize to Left of First box
        HorSpaceBox = 15
        WidthLabel = 75
        HorSpaceLabel = 10
        WidthCombo = 40
        HorSpaceCombo = 55
        TopStart = 130
        ' Five pixels above TopStart, so each drop-down sits slightly higher than its label.
        FinYStart = 125
        BoxHeight = 30
        HorSpaceBox2a = 20
        HorSpaceBox2b = 20
        gbox_BaseLeftM = 15

        'Assign Letters to each Final height order
        ReDim FinalLetter(NumHeats(FirstSession))                   'Set Upper Bound of the FinalLetter arrays

        ' Heat 1 gets "A", heat 2 gets "B", and so on.
        Dim HeatLetter As Integer = 65                              'Set ascii start at A = 65
        For h = 1 To NumHeats(FirstSession)                         'Loop through all Letters in natural order
            FinalLetter(h) = Chr(HeatLetter)
            HeatLetter += 1
        Next

        ReDim FinalLetterR(NumHeats(FirstSession))                  'Set Upper Bound of the FinalLetter arrays

        HeatLetter = 65                                             'Set ascii start at A = 65
        ' Letters run backwards. With 3 heats, heat 3 gets "A" and heat 1 gets "C".
        For h = NumHeats(FirstSession) To 1 Step -1                 'loop through heats in reverse order
            FinalLetterR(h) = Chr(HeatLetter)
            HeatLetter += 1
        Next

        'Setup the Semi Final GroupBox
        If tmpFinalType = 3 Then
            C = HorSpaceBox                                                           'Move to the fist column
            ReDim lbl_SemiFinalName(NumHeats(1))                                      'Set Upper Bound of the lbl_SemiFinalName arrays
            ReDim cbox_NofSemiFinalLines(NumHeats(1))                                 'Set Upper Bound of the cbox_NofSemiFinalLines arrays

            For x = 1 To NumHeats(1)

                'Form Controls for semi-final names
                lbl_SemiFinalName(x) = New Label
                With lbl_SemiFinalName(x)
                    .Location = New Point(C, TopStart + (x * BoxHeight))
                    .Text = "SemiFinal"
                    .Font = New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold Or FontStyle.Italic)
                    .AutoSize = True
                End With

                cbox_NofSemiFinalLines(x) = New ComboBox
                With cbox_NofSemiFinalLines(x)
                    .Location = New Point(C + WidthLabel + HorSpaceLabel, FinYStart + (x * BoxHeight))
                    .Font = New Drawing.Font("Microsoft Sans Serif", 9)
                    .Size = New System.Drawing.Size(WidthCombo, 10)
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .MaxDropDownItems = 10
                    ' The heat index becomes the control's name, such as "1" or "2".
                    .Name = x
                    .Visible = True
                End With

                ' The choices run from 0 to GP_MaxNumLines. Choosing 0 leaves that heat out when
                ' OK is pressed.
                For s = 0 To M12.GP_MaxNumLines      'set up number of lines combo for all heats
                    cbox_NofSemiFinalLines(x).Items.Add(s.ToString)
                Next
                ' Both columns start from the first session's line counts.
                cbox_NofSemiFinalLines(x).Text = NumLines(1, x)

                ' Add controls to form
                Me.Controls.Add(lbl_SemiFinalName(x))
                NumAdds += 1
                Me.Controls.Add(cbox_NofSemiFinalLines(x))
                NumAdds += 1

            Next
            'Move Midpoint along for the final box
            C = HorSpaceBox + WidthLabel + HorSpaceLabel + WidthCombo + HorSpaceBox
        End If

        'Setup the Finals Group Box
        '--------------------------
        ReDim lbl_FinalName(NumHeats(1))                                      'Set Upper Bound of the lbl_FinalName arrays
        ReDim cbox_NofFinalLines(NumHeats(1))                                 'Set Upper Bound of the cbox_NofFinalLines arrays
        ' Without semi-finals, the finals column starts at X 15. With them, it starts at 155 + 15
        ' = 170.
        C = C + HorSpaceBox                                                   'Move to the fist column

        For x = 1 To NumHeats(1)

            'Form Controls for final names
            lbl_FinalName(x) = New Label
            With lbl_FinalName(x)
                .Location = New Point(C, TopStart + (x * BoxHeight))
                .Text = FinalLetter(x) & " Final"
                .Font = New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold Or FontStyle.Italic)
                .AutoSize = True
            End With

            cbox_NofFinalLines(x) = New ComboBox
            With cbox_NofFinalLines(x)
                ' The drop-down sits 65 pixels to the right of its label.
                .Location = New Point(C + HorSpaceCombo + HorSpaceLabel, FinYStart + (x * BoxHeight))
                .Font = New Drawing.Font("Microsoft Sans Serif", 9)
                .Size = New System.Drawing.Size(WidthCombo, 10)
                .DropDownStyle = ComboBoxStyle.DropDownList
                .MaxDropDownItems = 10
                .Name = x
                .Visible = True
            End With

            For s = 0 To M12.GP_MaxNumLines      'set up number of lines combo for all heats
                cbox_NofFinalLines(x).Items.Add(s.ToString)
            Next
            cbox_NofFinalLines(x).Text = NumLines(1, x)

            ' Add controls to form
            Me.Controls.Add(lbl_FinalName(x))
            Me.Controls.Add(cbox_NofFinalLines(x))

        Next

    End Sub

    ''' <summary>
    ''' Without semi-finals, the finals are written to row 1 of the caller's arrays. With
    ''' semi-finals, those take row 1 and the finals move to row 2.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Dim u As Integer = 1                                'This Sub only handles a single Championship (The First) in introduction of multiple championships
        Dim h, cntHeats As Integer

        'Code to add number of lines for each heat to the NumLines() array and also define which finals will be run
        '-----------------------------------------------------------------------------------------------------------
        If tmpFinalType = 3 Then
            'Finish working with the SemiFinals
            '---------------------------------------
            cntHeats = 0                                                                    'Used to note the first final with more that zero lines.
            ' Boxes set to 0 are skipped. For example, boxes 4, 6, 0, 5 give cntHeats = 3, and
            ' the values 4, 6, 5 are stored.
            h = 1
            For i As Integer = 1 To NumHeats(1)                                             'Loop throiugh all heats
                If CDbl(cbox_NofSemiFinalLines(i).Text) > 0 Then                            'If this final has more than zero lines then
                    cntHeats += 1
                    h += 1
                End If
            Next

            h = 0
            For i As Integer = 1 To NumHeats(1)
                If CDbl(cbox_NofSemiFinalLines(i).Text) > 0 Then
                    h += 1
                    tmpNumLines(u, h) = CInt(cbox_NofSemiFinalLines(i).Text)                'Add the number of lines to the array
                End If
            Next

            'Now put the number of Semi Final Heats into the counter
            tmpNumHeats(u) = cntHeats

            ' The finals that follow go into the next row.
            u += 1
        End If

        'Finish working with the Finals
        '-------------------------------
        cntHeats = 0                                                                        'Used to note the first final with more that zero lines.
        ' Counts the non-zero final boxes, the same way as the semi-finals above.
        h = 1
        For i As Integer = 1 To NumHeats(1)                                                 'Loop through all heats
            If CDbl(cbox_NofFinalLines(i).Text) > 0 Then                                    'If this final has more than zero lines then
                cntHeats += 1
                h += 1
            End If
        Next

        'Now put the number of Final Heats into the counter
        tmpNumHeats(u) = cntHeats

        h = 0
        For i As Integer = 1 To NumHeats(1)
            If CDbl(cbox_NofFinalLines(i).Text) > 0 Then
                h += 1
                tmpNumLines(u, h) = CInt(cbox_NofFinalLines(i).Text)                        'Add the number of lines to the array
            End If
        Next

        ' A caller using ShowDialog sees OK only when this button is pressed.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' The button is hidden in the designer. Setting DialogResult closes a modal form with Cancel.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
