''' <summary>
''' A dialog that asks for a new heat and position for a line and passes the choice back through the
''' array given to the constructor. On load, the heat list is filled and the current heat is shown
''' as "Same Heat". Picking a heat rebuilds the position list. OK checks that both boxes are filled
''' and that the target heat has fewer than eight lines. It then writes the heat to index 1 and the
''' position to index 2 and closes with DialogResult.OK.
''' </summary>
Public Class frm_DrawNewLine
    '======================================================================================================================================
    ' CLASS VARIABLES
    '======================================================================================================================================

    'Declaration of the variables to be used inside this form
    Dim wrk_SelectedValues(2) As Integer

    ''' <summary>
    ''' The heat and line being moved. The current line is left out of the positions offered inside
    ''' its own heat.
    ''' </summary>
    Dim wrk_CurrentHeat As Integer
    Dim wrk_CurrentLine As Integer

    ''' <summary>
    ''' wrk_NumLines is indexed by heat number, from 1 up to wrk_NumHeats, and holds the line count
    ''' of each heat.
    ''' </summary>
    Dim wrk_NumHeats As Integer
    Dim wrk_NumLines() As Integer

    ''' <summary>
    ''' Holds the heat number whose list entry was replaced by the text "Same Heat", so that entry
    ''' can be mapped back to a number.
    ''' </summary>
    Dim SameHeat As Integer
    '======================================================================================================================================

    '======================================================================================================================================
    ' FORM EVENTS
    '======================================================================================================================================

    Public Sub New(ByRef new_SelectedValues As Integer(), new_CurrentHeat As Integer, new_CurrentLine As Integer, _
                   new_NumHeats As Integer, new_NumLines As Integer())

        ' The Call to InitializeComponent() is required for form designers.
        InitializeComponent()

        ' Arrays are reference types, so this shares the caller's array. Elements written in
        ' btn_OK_Click are seen by the caller. Index 0 is not used by this form.
        wrk_SelectedValues = new_SelectedValues
        wrk_CurrentHeat = new_CurrentHeat
        wrk_CurrentLine = new_CurrentLine
        wrk_NumHeats = new_NumHeats
        wrk_NumLines = new_NumLines
    End Sub

    Private Sub DrawNewLine_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ApplyLanguage()

        ConfigurePopUpWindow()

        'Form and TextBox are set to same color in order to hide the fact that the TextBox is indeed a TextBox
        rtbox_Info.BackColor = Me.BackColor
        rtbox_Info.BorderStyle = BorderStyle.None

        Dim TheHeat As Integer

        ' For example, with 3 heats and current heat 2, the list becomes 1, "Same Heat", 3.
        For TheHeat = 1 To wrk_NumHeats

            If TheHeat <> wrk_CurrentHeat Then

                cbox_TheNewHeat.Items.Add(TheHeat)

            Else

                cbox_TheNewHeat.Items.Add("Same Heat")
                SameHeat = TheHeat

            End If

        Next

        'Filling of the two ComboBoxes with values

        If tpAutoTest = False Then

            ' This text matches an item added above, so that item is selected and the change
            ' handler fills the position list.
            cbox_TheNewHeat.Text = "Same Heat"

        End If

        ' In auto-test mode the heading and the info text are hidden.
        If tpAutoTest = True Then

            lbl_Heading.Visible = False

        End If


        If tpAutoTest = True Then

            rtbox_Info.Visible = False

        End If

        cbox_TheNewHeat.Focus()
    End Sub
    '======================================================================================================================================

    '======================================================================================================================================
    ' FORM METHODS
    '======================================================================================================================================

    Private Sub ApplyLanguage()
        Me.Text = "Move a Line"
        lbl_Heading.Text = "Move a Line in a Heat"

        Dim Line1 As String
        Dim Line2 As String
        Dim Line3 As String
        Dim Line4 As String

        Line1 = "You have chosen to move a Line to a new Position/Heat." & vbNewLine & vbNewLine
        Line2 = "Please specify the new Heat and Position for this Line." & vbNewLine & vbNewLine
        Line3 = "If you only want to move the Line to another Position inside the same heat then select 'Same Heat' in the New Heat box." & vbNewLine & vbNewLine
        Line4 = "Press OK to move the Line or Cancel to NOT move the Line."

        rtbox_Info.Text = Line1 + Line2 + Line3 + Line4

    End Sub

    Private Sub ConfigurePopUpWindow()
        'The following 6 lines of code are concerned with how to change the TeamMgt window when it apears.
        'This lines of code needs only to appear here, and not on any other TeamMgt Windows.

        Me.Location = New Point(CInt(F0.ClientRectangle.Width / 2) - CInt(Me.ClientRectangle.Width / 2), _
                                CInt(F0.ClientRectangle.Height / 2) - CInt(Me.ClientRectangle.Height / 2))

        Me.AutoScroll = True
        Me.AutoScrollMargin = New Size(20, 20)

        Me.MinimizeBox = False
        Me.MaximizeBox = False
        'End of 6 lines code.
    End Sub

    Private Sub cbox_TheNewHeat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbox_TheNewHeat.SelectedIndexChanged
        Dim TheHeat As Integer

        If cbox_TheNewHeat.Text = "Same Heat" Then

            TheHeat = SameHeat

        Else

            ' Option Strict is off, so the heat text is converted to an Integer here.
            TheHeat = cbox_TheNewHeat.Text

        End If

        cbox_TheNewLine.Items.Clear()

        Dim TheNewLine As Integer

        If cbox_TheNewHeat.Text = "Same Heat" Then

            For TheNewLine = 1 To wrk_NumLines(TheHeat)

                If TheNewLine <> wrk_CurrentLine Then

                    cbox_TheNewLine.Items.Add(TheNewLine)

                End If

            Next


        Else

            ' For another heat every existing position is offered, plus one extra position after
            ' the last.
            For TheNewLine = 1 To wrk_NumLines(TheHeat)

                cbox_TheNewLine.Items.Add(TheNewLine)

            Next

            ' After the loop, TheNewLine is one past the line count, so this adds the next free
            ' position. With 5 lines the list is 1 to 6. With 0 lines it is just 1.
            cbox_TheNewLine.Items.Add(TheNewLine)

        End If

        ' Moves focus off the ComboBox once it has been filled.
        lbl_Heading.Focus()
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        ' Both boxes must hold a value. Otherwise the missing-value message is shown and the form
        ' stays open.
        If Not (cbox_TheNewHeat.Text = "" Or cbox_TheNewLine.Text = "") Then

            If cbox_TheNewHeat.Text = "Same Heat" Then
                ' "Same Heat" maps back to the heat the line is already in.
                wrk_SelectedValues(1) = wrk_CurrentHeat
            Else
                wrk_SelectedValues(1) = cbox_TheNewHeat.Text
            End If

            wrk_SelectedValues(2) = cbox_TheNewLine.Text

            If cbox_TheNewHeat.Text <> "Same Heat" Then


                ' The eight-line limit is checked only when moving to another heat, because a move
                ' inside the same heat does not change its line count. Exit Sub leaves
                ' DialogResult unset, so the dialog stays open.
                If wrk_NumLines(wrk_SelectedValues(1)) = 8 Then


                    LineC = "Exceeding Max number of lines"
                    Line1 = "It is not possible to add more lines to Heat " & wrk_SelectedValues(1) & "." & vbNewLine & vbNewLine
                    Line2 = "This version of SyveVel does only support 8 lines per heat."

                    MessageBox.Show(Line1 + Line2, LineC, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Exit Sub

                End If

            End If

            ' Setting DialogResult closes a form that was shown with ShowDialog and returns OK to
            ' the caller.
            Me.DialogResult = DialogResult.OK

        Else

            LineC = "Missing Value(s)"
            Line1 = "The fields specifying the new position and/or Heat for the Line to be moved is empty." & vbNewLine & vbNewLine
            Line2 = "Please specify a new Position and/or Heat."

            MessageBox.Show(Line1 + Line2, LineC, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        ' Closes the dialog and returns Cancel to the caller.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cbox_TheNewLine_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbox_TheNewLine.SelectedIndexChanged
        ' Moves focus away from the position box after a choice is made.
        lbl_Heading.Focus()
    End Sub
    '======================================================================================================================================

End Class
