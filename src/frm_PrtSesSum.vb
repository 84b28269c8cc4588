''' <summary>
''' Shows the print or upload options dialog for session summaries, with the control box hidden so
''' it closes only through its buttons. The constructor keeps the caller's option and enabled
''' arrays. Load reads enabled index 0 to choose the mode, and indexes 1 and 2 to enable and preset
''' the two checkboxes. OK copies the checkbox states back into the option array and returns OK,
''' while Cancel returns Cancel and writes nothing.
''' </summary>
Public Class frm_PrtSesSum
    Dim lcOptions() As Boolean
    Dim lcEnabled() As Boolean

    Public Sub New(ByRef newOptions() As Boolean, ByVal newEnabled() As Boolean)
        ' This call is required by the designer.
        InitializeComponent()
        ControlBox = False
        ' Arrays are reference types, so lcOptions is the caller's own array and the writes in
        ' btn_OK_Click are visible to the caller once the dialog closes.
        lcOptions = newOptions
        lcEnabled = newEnabled
    End Sub

    Private Sub PrtSesSum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' When index 0 is false, the dialog is in Start Upload mode and Cancel is hidden, so OK is
        ' the only way to close it.
        If lcEnabled(0) Then
            btn_OK.Text = "Print"
            btn_Cancel.Visible = True
        ElseIf Not lcEnabled(0) Then
            btn_OK.Text = "Start Upload"
            btn_Cancel.Visible = False
        End If

        Dim fontOptionsHeading As New System.Drawing.Font("Microsoft Sans Serif", 14, FontStyle.Bold Or FontStyle.Italic)
        Dim fontOptionsButtons As New System.Drawing.Font("Microsoft Sans Serif", 14, FontStyle.Bold Or FontStyle.Italic)
        Dim fontOptions As New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)

        btn_Cancel.Text = "Cancel"
        btn_OK.Font = fontOptionsButtons
        btn_Cancel.Font = fontOptionsButtons
        btn_OK.Size = New Size(180, 80)
        btn_Cancel.Size = New Size(180, 80)
        lbl_Heading.Font = fontOptionsHeading
        chbox_UseSeparateLines.Font = fontOptions
        chbox_UseNationalFlags.Font = fontOptions

        chbox_UseSeparateLines.Text = "Print each riders name on separate lines (pairs only)"
        chbox_UseNationalFlags.Text = "Print National Flags (if assigned)"

        ' A disabled option is forced unchecked, so OK writes False back for it. The flags box
        ' starts checked whenever it is enabled.
        If lcEnabled(1) Then
            chbox_UseSeparateLines.Enabled = True
            chbox_UseSeparateLines.Checked = lcOptions(1)
        Else
            chbox_UseSeparateLines.Enabled = False
            chbox_UseSeparateLines.Checked = False
        End If
        If lcEnabled(2) Then
            chbox_UseNationalFlags.Enabled = True
            chbox_UseNationalFlags.Checked = True
        Else
            chbox_UseNationalFlags.Enabled = False
            chbox_UseNationalFlags.Checked = False
        End If

        Me.Text = "Session Summeries print options"
        lbl_Heading.Text = "Print options for the Session Summeries"

    End Sub

#Region "MISC - FormShowKeys"

    Private Sub frm_PrtSesSum_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ''the following line sets the focus on the 
        ' print button which is the default
        ' action for the documetns to be created.
        'meaning that the ENTER key will start the print job.
        btn_OK.Focus()
    End Sub


#End Region

#Region "MISC - Print / cancel options"
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Only indexes 1 and 2 are written, and index 0 is left as the caller set it.
        lcOptions(1) = chbox_UseSeparateLines.Checked
        lcOptions(2) = chbox_UseNationalFlags.Checked

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

End Class
