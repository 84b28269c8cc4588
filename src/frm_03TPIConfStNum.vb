''' <summary>
''' Lets the user choose or type the first rider start number and hands it back to whoever opened
''' the form. On load the form is sized, then its controls are stacked top-down, each positioned
''' from the one above it, and the form height is taken from the bottom of the combo box. Typed
''' input is limited to digits and backspace, and Save is enabled only while the combo box holds
''' text. Save returns the text through the form's AccessibleName with DialogResult OK, while Cancel
''' returns Cancel without setting it.
''' </summary>
Public Class frm_03TPIConfStNum
    ' ******************************
    ' *********** Events ***********
    ' ******************************
    Private Sub frm_03TPIConfStNum_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Configure Rider Start Numbers"
        M4.ConfigurePopupWindow(Me, 0, 0)
        ConfigureControls()
    End Sub
    Private Sub frm_03TPIConfStNum_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        ' Focus is set in Shown rather than Load because a control can only take focus once the
        ' form is visible.
        cbox_StartNumStart.Focus()
    End Sub
    Private Sub ConfigureControls()
        lbl_Heading.Text = "Configure Rider Start Numbers"
        lbl_Heading.Location = New Point(20, 20)
        lbl_Heading.Font = New Font(M12.spScreenFontName, 26, FontStyle.Bold Or FontStyle.Italic)

        Dim btnFont As Font = New Font(M12.spScreenFontName, 14, FontStyle.Bold Or FontStyle.Italic)
        btn_SaveClose.Font = btnFont
        btn_CancelClose.Font = btnFont

        Dim btnWidth As Integer = 190
        Dim btnHeight As Integer = 50

        Dim btnSize = New Size(btnWidth, btnHeight)
        btn_SaveClose.Size = btnSize
        btn_CancelClose.Size = btnSize

        ' Save starts disabled; the TextChanged handler turns it on once the combo box has text.
        btn_SaveClose.Enabled = False
        ' The buttons sit against the right edge of the client area with 20-pixel gaps, and the
        ' label and combo box below reuse the Cancel button's X, so they form one column.
        btn_SaveClose.Location = New Point(Me.ClientRectangle.Width - btn_SaveClose.Width - 20, 20)
        btn_CancelClose.Location = New Point(btn_SaveClose.Location.X, btn_SaveClose.Location.Y + btn_SaveClose.Height + 20)

        lbl_StartNumStart.AutoSize = True
        lbl_StartNumStart.Font = New Font(M12.spScreenFontName, 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_StartNumStart.Text = "First Start Number:"
        lbl_StartNumStart.Location = New Point(btn_CancelClose.Location.X, btn_CancelClose.Location.Y + btn_CancelClose.Height + 20)

        cbox_StartNumStart.Font = btnFont
        cbox_StartNumStart.AutoSize = True
        cbox_StartNumStart.Width = 70
        cbox_StartNumStart.Location = New Point(lbl_StartNumStart.Location.X, lbl_StartNumStart.Location.Y + lbl_StartNumStart.Height + 10)
        ' The list holds ten choices: "001" and then 101, 201 … 901, since the next step, 1001,
        ' exceeds 1000.
        cbox_StartNumStart.Items.Add("001")
        For x As Integer = 101 To 1000 Step 100
            cbox_StartNumStart.Items.Add(CStr(x))
        Next

        rtbox_UserInfo.TabStop = False
        rtbox_UserInfo.ReadOnly = True
        rtbox_UserInfo.BorderStyle = BorderStyle.None
        rtbox_UserInfo.BackColor = Me.BackColor
        rtbox_UserInfo.Font = New Font(M12.spScreenFontName, 10, FontStyle.Bold Or FontStyle.Italic)
        rtbox_UserInfo.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 40)
        ' The height makes the info box end level with the combo box's bottom edge, so the text
        ' sits beside the right-hand column.
        rtbox_UserInfo.Height = cbox_StartNumStart.Height + cbox_StartNumStart.Location.Y - rtbox_UserInfo.Location.Y
        rtbox_UserInfo.Text = "You can assign a unique number to each rider." & vbCrLf
        rtbox_UserInfo.Text = rtbox_UserInfo.Text & "On this screen you specify the number to start the numbering from." & vbCrLf
        rtbox_UserInfo.Text = rtbox_UserInfo.Text & "All riders, existing and new ones will then automatically be assigned a unique ascending number." & vbCrLf
        rtbox_UserInfo.Text = rtbox_UserInfo.Text & "If you later reset the number to start the numbering from, all existing riders will be renumbered."
        Me.Height = cbox_StartNumStart.Location.Y + cbox_StartNumStart.Height + 60
    End Sub
    Private Sub cbox_StartNumStart_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cbox_StartNumStart.KeyPress
        'only numbers and backspace are permitted
        If Asc(e.KeyChar) <> 8 Then
            ' Codes 48 to 57 are the digits 0 to 9, and code 8 is backspace; any other key is
            ' swallowed.
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub cbox_StartNumStart_TextChanged(sender As System.Object, e As System.EventArgs) Handles cbox_StartNumStart.TextChanged
        ' Permit the Save button to be clicked when a start number has been entered
        If cbox_StartNumStart.Text <> "" Then
            ' Any non-empty text enables Save, whether it was typed or picked from the list.
            btn_SaveClose.Enabled = True
        Else
            btn_SaveClose.Enabled = False
        End If
    End Sub
    Private Sub cbox_StartNumStart_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbox_StartNumStart.SelectedIndexChanged
        lbl_Heading.Focus()
    End Sub
    Private Sub btn_SaveClose_Click(sender As System.Object, e As System.EventArgs) Handles btn_SaveClose.Click
        ' The caller reads the start number from AccessibleName as a string, which can keep
        ' leading zeros such as "001".
        Me.AccessibleName = cbox_StartNumStart.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btn_CancelClose_Click(sender As System.Object, e As System.EventArgs) Handles btn_CancelClose.Click
        ' AccessibleName is not set on cancel, so the caller should check DialogResult before
        ' reading it.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
