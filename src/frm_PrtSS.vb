Public Class frm_PrtSS

    'Just below is where we do the dimensions etc.
    'This allows all forms to have a single form level declaration (name) for each dimension etc.

    Dim lcOptions() As Boolean 'lc is because it has form level scope like module scope but different.

    Dim lcEnabled() As Boolean

    ''' <summary>
    ''' The caller's array itself is kept, not a copy, so OK writes the choices straight back into
    ''' it. Options uses indices 1 to 8 and enabled uses 3 to 6.
    ''' </summary>
    Public Sub New(ByRef newOptions() As Boolean, ByVal newEnabled() As Boolean)

        ' This call is required by the designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.

        lcOptions = newOptions
        lcEnabled = newEnabled
    End Sub


    Private Sub PrtSS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'getting the text to display
        ApplyLanguage()


        ' Initiating the UseHatColorShortCode
        chbox_UseHatColorShortCode.Checked = False
        ' This must come before setting chbox_UseHatColor. If lcOptions(1) is True, CheckedChanged
        ' then enables the short-code box; if False, no event fires and it stays disabled.
        chbox_UseHatColorShortCode.Enabled = False

        ' Updating the UseHatColor to the respective value
        chbox_UseHatColor.Checked = lcOptions(1)

        ' Updating the Checkboxes that appear always in the frmPrtSS (options rather than data elements)
        If lcEnabled(3) = True Then
            chbox_PrintStartTimes.Enabled = True
        Else
            chbox_PrintStartTimes.Enabled = False
        End If

        If lcEnabled(4) = True Then
            chbox_PrintArenaName.Enabled = True
        Else
            chbox_PrintArenaName.Enabled = False
        End If

        If lcEnabled(5) = True Then
            chbox_PrintAssistantReferees.Enabled = True
        Else
            chbox_PrintAssistantReferees.Enabled = False
        End If

        If lcEnabled(6) = True Then
            chbox_PrintArenaParty.Enabled = True
        Else
            chbox_PrintArenaParty.Enabled = False
        End If

    End Sub

    Private Sub ApplyLanguage()

        'getting the text to display
        Me.Text = txtF77T101
        lbl_Heading.Text = txtF77T102

        chbox_UseHatColor.Text = txtF77T111

        chbox_UseHatColorShortCode.Text = "Also print Hat Colour Short Codes"

        btn_OK.Text = txtComT012
        btn_Cancel.Text = txtF77T121

    End Sub

    Private Sub chbox_UseHatColor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbox_UseHatColor.CheckedChanged

        ' Any change of hat colour clears the short code, so it can only be True while hat colour
        ' is on.
        If chbox_UseHatColor.Checked = True Then
            chbox_UseHatColorShortCode.Enabled = True
            chbox_UseHatColorShortCode.Checked = False
        Else
            chbox_UseHatColorShortCode.Enabled = False
            chbox_UseHatColorShortCode.Checked = False
        End If

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        ' Making the options
        lcOptions(1) = chbox_UseHatColor.Checked
        lcOptions(2) = chbox_UseHatColorShortCode.Checked

        ' Boxes disabled at load cannot be ticked and are never preset, so their options come back
        ' False.
        lcOptions(3) = chbox_PrintStartTimes.Checked
        lcOptions(4) = chbox_PrintArenaName.Checked
        lcOptions(5) = chbox_PrintAssistantReferees.Checked
        lcOptions(6) = chbox_PrintArenaParty.Checked

        lcOptions(7) = chbox_PPonAllPages.Checked
        lcOptions(8) = chbox_CFasFirstColumn.Checked

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        ' The caller's options are left untouched on cancel.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
