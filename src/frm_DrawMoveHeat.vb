' Dialog that asks the user for a new heat number for the current heat and returns it through an
' array supplied by the caller. The constructor stores that array, the current heat and the heat
' count, and the Load handler uses them to fill the choice list. When OK is pressed with a value
' chosen, the number is written into element 1 of the shared array and DialogResult becomes OK.
' The caller reads it back after the dialog closes.
Partial Class frm_DrawMoveHeat
    Dim wrk_SelectedValues(2) As Integer
    Dim wrk_CurrentHeat As Integer
    Dim wrk_NumHeats As Integer

    Public Sub New(ByRef new_SelectedValues() As Integer, _
                   ByVal new_CurrentHeat As Integer, ByVal new_NumHeats As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Arrays are reference types, so this keeps the caller's array rather than the
        ' three-element one declared above, and writes in btn_OK_Click reach the caller.
        wrk_SelectedValues = new_SelectedValues
        wrk_CurrentHeat = new_CurrentHeat
        wrk_NumHeats = new_NumHeats
    End Sub

    Private Sub DrawMoveHeat_Load(ByVal sender As Object, _
           ByVal e As EventArgs) Handles MyBase.Load
        ApplyLanguage()
        ConfigurePopUpWindow()
        rtbox_Info.BackColor = Me.BackColor
        rtbox_Info.BorderStyle = BorderStyle.None

        ' Lists every heat number except the current one, e.g. 5 heats with current heat 3 gives
        ' 1, 2, 4, 5; a count below 1 leaves the list empty.
        For i As Integer = 1 To wrk_NumHeats
            If i <> wrk_CurrentHeat Then
                cbox_TheNewHeatPos.Items.Add(i)
            End If
        Next
        If tpAutoTest Then
            Me.lbl_Heading.Visible = False
        End If
        If tpAutoTest Then
            Me.rtbox_Info.Visible = False
        End If
        cbox_TheNewHeatPos.Focus()
    End Sub '' Form Load

    Private Sub ApplyLanguage()
        Me.Text = "Move a Heat"
        Me.lbl_Heading.Text = "Move a Heat in a Session"
        Dim wrk_Line1 As String = "You have chosen to move a Heat to a new position." & _
                                  vbCrLf & vbCrLf
        Dim wrk_Line2 As String = "Please specify the new position (Heat number) for the Heat." & _
                                  vbCrLf & vbCrLf
        Dim wrk_Line3 As String = "Press OK to move the Heat or Cancel to NOT move the Heat."
        Me.rtbox_Info.Text = wrk_Line1 & wrk_Line2 & wrk_Line3
    End Sub

    Private Sub ConfigurePopUpWindow()
        ' Centres the dialog on F0's client area, e.g. widths 1000 and 300 give X = 500 - 150 =
        ' 350.
        Me.Location = New Point(CInt(F0.ClientRectangle.Width / 2) - CInt(Me.ClientRectangle.Width / 2), _
                                CInt(F0.ClientRectangle.Height / 2) - CInt(Me.ClientRectangle.Height / 2))
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(20, 20)
        MinimizeBox = False
        MaximizeBox = False
    End Sub

    Private Sub cbox_TheNewHeat_SelectedIndexChanged(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles cbox_TheNewHeatPos.SelectedIndexChanged

        Dim wrk_Entry As Integer = CInt(cbox_TheNewHeatPos.Text)
        lbl_Heading.Focus()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                             Handles btn_OK.Click

        If cbox_TheNewHeatPos.Text <> "" Then
            ' Only element 1 is set; the other elements keep whatever the caller placed there.
            wrk_SelectedValues(1) = CInt(cbox_TheNewHeatPos.Text)
            Me.DialogResult = DialogResult.OK
        Else
            ' DialogResult is not set on this path, so the dialog stays open after the message for
            ' another try.
            LineC = "Invalid Value"
            Line1 = "The field specifying the new position for the Heat to be moved is empty." & _
                    vbCrLf & vbCrLf
            Line2 = "Please specify a new position before pressing OK."
            MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                 Handles btn_Cancel.Click
        ' Cancel the request by the user
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
