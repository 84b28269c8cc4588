''' <summary>
''' A confirmation dialog that shows a message array and reports OK only once the user ticks an
''' approval checkbox. Load sizes and places the form inside the main window's client area with a
''' 10% margin, sets element 0 as the title and styles the read-only text box. Shown puts element 1
''' in the warning label and joins elements 2 onward, without separators, into the body text.
''' </summary>
Public Class frm_ChOssMsg2
    Private wrkMsgLine() As String


    Public Sub New(ByVal newMsgLine() As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wrkMsgLine = newMsgLine

    End Sub

    Private Sub frm_ChOssMsg2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Percentage As Integer
        Dim DeltaX As Integer
        Dim DeltaY As Integer

        ' Initialize

        Percentage = 10

        ' Determine the amount the borders of the Form ought to be
        DeltaX = M11.F0.ClientRectangle.Width * Percentage / 100
        DeltaY = M11.F0.ClientRectangle.Height * Percentage / 100
        Me.WindowState = FormWindowState.Normal
        Me.AutoScroll = True
        Me.Location = New Point(DeltaX, DeltaY)
        ' For a 1000-pixel-wide client area, DeltaX is 100, so the form starts at x 100 and is 800
        ' wide.
        Me.Width = M11.F0.ClientRectangle.Width - (2 * DeltaX)

        Me.Text = wrkMsgLine(0)
        Me.ControlBox = False

        Me.rtbox_MsgText.Location = New Point(20, 100)
        Me.rtbox_MsgText.Width = Me.ClientRectangle.Width - 40
        Me.rtbox_MsgText.ReadOnly = True
        Me.rtbox_MsgText.TabStop = False
        Me.rtbox_MsgText.Font = New Font(Me.rtbox_MsgText.Font.FontFamily, 12, FontStyle.Bold Or FontStyle.Italic)
        ' Using the form's own back color makes the text box blend into the form.
        Me.rtbox_MsgText.BackColor = BackColor

    End Sub


    Private Sub frm_ChOssMsg2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim x As Integer
        Dim DisplayString As String

        ' Initialize 

        DisplayString = ""
        ' The checkbox is cleared each time the form is shown, so approval must be given again.
        Me.chbox_Approved.Checked = False
        lbl_Warning.Text = wrkMsgLine(1)

        ' Elements 0 and 1 are read without a check, so the array needs at least two entries.
        For x = 2 To wrkMsgLine.Count - 1
            DisplayString = DisplayString & wrkMsgLine(x)
        Next

        Me.chbox_Approved.Text = "I want to perform this action"

        Me.rtbox_MsgText.Text = DisplayString

        Me.btn_Cancel.Focus()

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        ' Without the tick, OK only shows a reminder, and the dialog stays open with no result
        ' set.
        If Me.chbox_Approved.Checked Then

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("Please Select the CheckBox before pressing OK", "Missing CheckBox", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
