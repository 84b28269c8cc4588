Public Class frm_ChOssMsg
    ''' <summary>
    ''' Values 1, 2 and 3 select the Participant, Race or Point heading for the specific rules.
    ''' </summary>
    Private ChangeType As Integer                       'Set by New based on calling Form
    ''' <summary>
    ''' Read from index 1 up to NumSpecificRules, so index 0 is never shown and the array needs at
    ''' least NumSpecificRules + 1 elements.
    ''' </summary>
    Private SpecificText() As String                    'Array of DisplayStrings returned from calling Form.
    Private NumSpecificRules As Integer                 'Number of Display Rows returned from Calling Form.
    Private lbl_SpecificText() As Label

    Public Sub New(ByVal newChangeType As Integer, ByVal newSpecificText() As String, ByVal newNumSpecificRules As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'ChangeType tells what type of Change User attempted. ie. Participant, Race, Points
        'SpecificText contains the Specific Text describing WHY attempted Change is disabled.
        'NumSpecificRules contains the number of text items of Specific Text.
        ChangeType = newChangeType
        SpecificText = newSpecificText
        NumSpecificRules = newNumSpecificRules
    End Sub


    'FORM LOAD
    '
    'Thus the Form Load sets the individual Labels Locations.
    'This is so we can then adjust for any length of text.
    'Also the text is built up based on Change Type chosen
    '
    Private Sub ChOssMsg_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load

        'Format the Text to the Form
        FormatText()

        'Calculate location of form. 
        Me.Location = New Point(CInt(M11.F0.Width / 2) - CInt(Me.Width / 2), _
                                   CInt(M11.F0.Height / 2) - CInt(Me.Height / 2))

    End Sub

    ''' <summary>
    ''' Labels are stacked top-down, each placed from the previous label's Location.Y plus Height.
    ''' Each label's font and text must be set before the next one reads that Height, so the steps
    ''' cannot be reordered.
    ''' </summary>
    Private Sub FormatText()
        Dim TextWidth As Integer                'Current Text Width being evaluated 
        Dim MaxWidth As Integer                 'Holds largest width text
        Dim ButW As Integer
        Dim ButH As Integer
        Dim x As Integer                        'Loop control variable.

        Me.Text = "This Function is Disabled"

        ' ButW is the left margin and ButH the top margin. Neither is the OK button's size.
        ButW = 25                                       'Set the Button Width to 25
        ButH = 25                                       'Set the Button Height to 25
        TextWidth = 0                                   'Initialize 
        MaxWidth = 0                                    'Initialize


        'Set Location of First Text
        lbl_HeadInfo1.Location = New Point(ButW, ButH)

        'Add the Warning Label to the Form
        lbl_HeadInfo1.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_HeadInfo1.Text = "The function you tried to use has been disabled or is not yet enabled for this Session / Heat."
        lbl_HeadInfo1.AutoSize = True

        'Set Location of Remaining HeadInfo
        lbl_HeadInfo2.Location = New Point(ButW, lbl_HeadInfo1.Location.Y + lbl_HeadInfo1.Height + 10)
        'Add the Warning Label to the Form
        lbl_HeadInfo2.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_HeadInfo2.Text = "Please verify that you have selected (displayed) the Session / Heat you intended to update."
        lbl_HeadInfo2.AutoSize = True

        lbl_HeadInfo3.Location = New Point(ButW, lbl_HeadInfo2.Location.Y + lbl_HeadInfo2.Height + 10)
        'Add the Warning Label to the Form
        lbl_HeadInfo3.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_HeadInfo3.Text = "There are several reasons for why a specific function may not be enabled."
        lbl_HeadInfo3.AutoSize = True

        'Set Location of Overalls Text.
        lbl_OverallRules.Location = New Point(ButW, lbl_HeadInfo3.Location.Y + lbl_HeadInfo3.Height + 20)
        lbl_OverallRules.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_OverallRules.Text = "The Overall Rules are:"
        lbl_OverallRules.AutoSize = True

        'Add First Overall Rule
        lbl_OverallRule1.Location = New Point(ButW, lbl_OverallRules.Location.Y + lbl_OverallRules.Height + 5)
        lbl_OverallRule1.Font = New Font("Arial", 12, FontStyle.Regular)
        lbl_OverallRule1.Text = "- No updates to the sessions can be done if the finals (or semi-finals if used) have started."
        lbl_OverallRule1.AutoSize = True

        'Add Second Overall Rule
        lbl_OverallRule2.Location = New Point(ButW, lbl_OverallRule1.Location.Y + lbl_OverallRule1.Height + 5)
        lbl_OverallRule2.Font = New Font("Arial", 12, FontStyle.Regular)
        lbl_OverallRule2.Text = "- No updates to the semi-finals (if used) can be done if the finals have started."
        lbl_OverallRule2.AutoSize = True

        'Set location of Specific Rules (after Overall's comes Specific) Text 
        lbl_SpecificRules.Location = New Point(ButW, lbl_OverallRule2.Location.Y + lbl_OverallRule2.Height + 20)
        ' Any ChangeType other than 1, 2 or 3 leaves the designer text "Specific Rule(s) are:".
        lbl_SpecificRules.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        'Set Text Based on Member Variable ChangeType
        If ChangeType = 1 Then
            lbl_SpecificRules.Text = "Specific Rule(s) for Participant changes are:"
        ElseIf ChangeType = 2 Then
            lbl_SpecificRules.Text = "Specific Rule(s) for Race changes are:"
        ElseIf ChangeType = 3 Then
            lbl_SpecificRules.Text = "Specific Rule(s) for Point changes are:"
        End If
        lbl_SpecificRules.AutoSize = True


        ' Labels are created fresh on each call, indexed 1 to NumSpecificRules to match
        ' SpecificText. Slot 0 stays empty.
        ReDim lbl_SpecificText(0 To NumSpecificRules)
        For x = 1 To NumSpecificRules
            'Create a Text
            lbl_SpecificText(x) = New Label
            'Add the text  to the Form
            lbl_SpecificText(x).Font = New Font("Arial", 12, FontStyle.Regular)
            lbl_SpecificText(x).Text = SpecificText(x)
            lbl_SpecificText(x).AutoSize = True
            'Add the Text to the Form
            Me.Controls.Add(lbl_SpecificText(x))
        Next

        'Then Position the Text
        lbl_SpecificText(1).Location = New Point(ButW, lbl_SpecificRules.Location.Y + lbl_SpecificRules.Height + 5)
        ' Rule labels follow one another 5 pixels apart. The first one and the OK button below
        ' assume NumSpecificRules is at least 1.
        For x = 2 To NumSpecificRules
            lbl_SpecificText(x).Location = New Point(ButW, lbl_SpecificText(x - 1).Location.Y + lbl_SpecificText(x - 1).Height + 5)
        Next

        '' Check if longer than Control.Width, which is even larger than OK Button
        TextWidth = ControlTextWidth(lbl_HeadInfo1)
        ' MaxWidth ends as the widest of all labels and sets both the form width and the OK button
        ' width.
        If MaxWidth < TextWidth Then MaxWidth = TextWidth

        TextWidth = ControlTextWidth(lbl_HeadInfo2)
        If MaxWidth < TextWidth Then MaxWidth = TextWidth

        TextWidth = ControlTextWidth(lbl_HeadInfo3)
        If MaxWidth < TextWidth Then MaxWidth = TextWidth

        TextWidth = ControlTextWidth(lbl_OverallRules)
        If MaxWidth < TextWidth Then MaxWidth = TextWidth

        TextWidth = ControlTextWidth(lbl_OverallRule1)
        If MaxWidth < TextWidth Then MaxWidth = TextWidth

        TextWidth = ControlTextWidth(lbl_OverallRule2)
        If MaxWidth < TextWidth Then MaxWidth = TextWidth

        TextWidth = ControlTextWidth(lbl_SpecificRules)
        If MaxWidth < TextWidth Then MaxWidth = TextWidth

        For x = 1 To NumSpecificRules
            TextWidth = ControlTextWidth(lbl_SpecificText(x))
            If MaxWidth < TextWidth Then MaxWidth = TextWidth
        Next

        ' Adjust form's Width
        Me.Width = ButW + MaxWidth + ButW

        ' Adjust button's size and location
        btn_OK.Location = New Point(ButW, lbl_SpecificText(NumSpecificRules).Location.Y + lbl_SpecificText(NumSpecificRules).Height + 30)
        ' The button spans the text column between the two margins. For example, MaxWidth 600
        ' gives a form Width of 650 and a button from x 25 to 625.
        btn_OK.Size = New Size(MaxWidth, 50)
        btn_OK.Font = New Font("Arial", 16, FontStyle.Bold Or FontStyle.Italic)
        btn_OK.Text = "OK"

        ' Adjust form's Height
        Me.Height = btn_OK.Location.Y + btn_OK.Height + ButH + 25

    End Sub

    ''' <summary>
    ''' Pressing OK closes the message.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        Me.Close()
    End Sub

End Class
