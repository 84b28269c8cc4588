''' <summary>
''' Print confirmation card with no choices to make; a click on the form or any of its controls, or
''' Enter, closes it.
''' </summary>
Public Class PrtInfo
    Private Sub PrtInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.Close()
    End Sub

#Region "Variables to be declared for the Labels, buttons and checkbox"
    ''' <summary>
    ''' These controls are created in PrtInfo_Load rather than by the designer, so they stay Nothing
    ''' until the form loads.
    ''' </summary>
    Private lbl_Heading As Label
    Private lbl_InfoLine1 As Label
    Private lbl_InfoLine2 As Label
    Private lbl_InfoLine3 As Label
    Private lbl_InfoLine4 As Label
    Private chbox_DisableThis As CheckBox
    Private btn_OK As Button
    Private lbl_OKInfo As Label
#End Region

#Region "PrtInfo_Load(Sub procedure)"
    Private Sub PrtInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Every control has to exist before ApplyLanguage runs, since it sets Text on each of
        ' them.
        lbl_Heading = New System.Windows.Forms.Label
        lbl_InfoLine1 = New System.Windows.Forms.Label
        lbl_InfoLine2 = New System.Windows.Forms.Label
        lbl_InfoLine3 = New System.Windows.Forms.Label
        lbl_InfoLine4 = New System.Windows.Forms.Label
        btn_OK = New System.Windows.Forms.Button
        chbox_DisableThis = New System.Windows.Forms.CheckBox
        lbl_OKInfo = New System.Windows.Forms.Label
        'This sub created or initialised the new buttons, check box and labels

        ApplyLanguage()

        'This part of the sub routine will show me the setting for the label, button and check box positioning

        lbl_Heading.Location = New Point(50, 50)
        'This label is located in a different location to other two label and it has a different font applied to it
        lbl_Heading.Font = New System.Drawing.Font("Arial", 20, FontStyle.Bold Or FontStyle.Italic)
        lbl_Heading.AutoSize = True
        'we tell the label to automatically adjust its size
        AddHandler lbl_Heading.Click, AddressOf Handler_Close
        'now when we click on this particular heading we tell it to call the handler which closes the window
        Me.Controls.Add(lbl_Heading)
        'we tell the form to show this label


        lbl_InfoLine1.Location = New Point(50, 100)
        lbl_InfoLine1.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        lbl_InfoLine1.AutoSize = True
        AddHandler lbl_InfoLine1.Click, AddressOf Handler_Close
        Me.Controls.Add(lbl_InfoLine1)


        lbl_InfoLine2.Location = New Point(50, 150)
        lbl_InfoLine2.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        lbl_InfoLine2.AutoSize = True
        AddHandler lbl_InfoLine2.Click, AddressOf Handler_Close
        Me.Controls.Add(lbl_InfoLine2)

        lbl_InfoLine3.Location = New Point(50, 200)
        lbl_InfoLine3.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        lbl_InfoLine3.AutoSize = True
        AddHandler lbl_InfoLine3.Click, AddressOf Handler_Close
        Me.Controls.Add(lbl_InfoLine3)

        lbl_InfoLine4.Location = New Point(50, 250)
        lbl_InfoLine4.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        lbl_InfoLine4.AutoSize = True
        AddHandler lbl_InfoLine4.Click, AddressOf Handler_Close
        Me.Controls.Add(lbl_InfoLine4)

        chbox_DisableThis.Location = New Point(50, 300)
        chbox_DisableThis.Font = New System.Drawing.Font("Arial", 14, FontStyle.Regular)
        chbox_DisableThis.AutoSize = True
        ' Tab never lands on the check box, so focus stays on btn_OK, where Enter closes the form.
        chbox_DisableThis.TabStop = False
        AddHandler chbox_DisableThis.Click, AddressOf Handler_Close
        Me.Controls.Add(chbox_DisableThis)

        lbl_OKInfo.Location = New Point(50, 350)
        lbl_OKInfo.Font = New System.Drawing.Font("Arial", 14, FontStyle.Regular)
        lbl_OKInfo.AutoSize = True
        AddHandler lbl_OKInfo.Click, AddressOf Handler_Close
        Me.Controls.Add(lbl_OKInfo)

        btn_OK.Location = New Point(50, 400)
        AddHandler btn_OK.Click, AddressOf Handler_Close
        Me.Controls.Add(btn_OK)
    End Sub
#End Region

    ''' <summary>
    ''' Call only after PrtInfo_Load has created the controls; an earlier call would hit Nothing.
    ''' </summary>
    Private Sub ApplyLanguage()
        Me.Text = "Print confirmation"
        lbl_Heading.Text = "Print confirmation"
        lbl_InfoLine1.Text = "Your document, The Race list"
        lbl_InfoLine2.Text = "Was printed successfully."
        lbl_InfoLine3.Text = "Document Name: "
        lbl_InfoLine4.Text = "Located in: "
        btn_OK.Text = "OK"
        lbl_OKInfo.Text = "Click anywhere inside this window or press ENTER to close"

    End Sub
    ''' <summary>
    ''' Shared close handler wired to every label, the check box and the button, so a click anywhere
    ''' closes the card.
    ''' </summary>
    Private Sub Handler_Close(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        'once the card to continue is clicked it closes
        Me.Close()
    End Sub

    ''' <summary>
    ''' Focus is set in Shown rather than Load because a control cannot take focus before the form
    ''' is visible.
    ''' </summary>
    Private Sub PrtInfo_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        'this routine is what allows to set focus once this cards is open
        'and so allowing enter to close it
        btn_OK.Focus()
    End Sub
End Class
