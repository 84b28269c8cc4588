''' <summary>
''' Shows a prompt with read-only text blocks stacked above one response box. The constructor keeps
''' the caller's arrays, Load builds and sizes one text box per display string, ConfigureControls
''' stacks them, and OK writes the typed text back into element 0 of the caller's response array.
''' </summary>
Public Class frm_InputBox

    'Passed Parameters
    Dim wrk_DisplayText() As String
    Dim wrk_UserResponceText(0) As String

    'Define Variables
    Dim DefaultText As String
    Dim tbox_DisplayText() As TextBox
    Dim NumRichTextFields As Integer

    Sub New(ByVal new_DisplayText() As String, ByRef new_UserResponceText() As String)

        InitializeComponent()
        wrk_DisplayText = new_DisplayText
        ' The caller's array object is kept, so the write in btn_OK_Click reaches the caller;
        ' element 0 must exist or Load fails.
        wrk_UserResponceText = new_UserResponceText

    End Sub

    Private Sub frm_InputBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.ControlBox = False 'Only allow OK and Cancel

        'Show the current response text
        tbox_UserResponce.Text = wrk_UserResponceText(0)

        'Determine number of response components required
        Dim i As Integer
        Dim g As Graphics
        Dim DefaultFont As New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular)

        ' Element 0 of the display array is never shown: with three strings the upper bound is 2,
        ' so only elements 1 and 2 get boxes, and a one-element array gives none.
        NumRichTextFields = wrk_DisplayText.GetUpperBound(0)
        ReDim tbox_DisplayText(NumRichTextFields)

        'Build Response componentes
        For i = 1 To NumRichTextFields

            tbox_DisplayText(i) = New TextBox
            tbox_DisplayText(i).Multiline = True
            tbox_DisplayText(i).BorderStyle = BorderStyle.FixedSingle
            tbox_DisplayText(i).ReadOnly = True
            tbox_DisplayText(i).TabStop = False
            tbox_DisplayText(i).BackColor = Me.BackColor
            tbox_DisplayText(i).Width = Me.Width - 60
            tbox_DisplayText(i).Text = wrk_DisplayText(i)
            tbox_DisplayText(i).Font = DefaultFont
            Me.Controls.Add(tbox_DisplayText(i))

            'Resize to display all text
            g = tbox_DisplayText(i).CreateGraphics
            ' Measures the text wrapped at the box width, plus 5 pixels, so every line fits.
            tbox_DisplayText(i).Height = CInt(g.MeasureString(wrk_DisplayText(i), DefaultFont, tbox_DisplayText(i).Width).Height) + 5
            g.Dispose()

        Next

        ' Layout runs last because stacking needs the heights just measured.
        ConfigureControls()

    End Sub

    Private Sub ConfigureControls()

        'Set locations and widths of common controls

        Dim i As Integer
        Dim InitialLeft As Integer = 25
        Dim CurrentTop As Integer = 50
        Dim MarginTop As Integer = 20

        ' Two boxes 40 high land at tops 50 and 110, leaving CurrentTop 170, then 190 for the
        ' response box.
        For i = 1 To NumRichTextFields
            tbox_DisplayText(i).Location = New Point(InitialLeft, CurrentTop)
            CurrentTop = CurrentTop + tbox_DisplayText(i).Height + MarginTop
        Next

        CurrentTop = CurrentTop + MarginTop

        tbox_UserResponce.Location = New Point(InitialLeft, CurrentTop)
        CurrentTop = CurrentTop + tbox_UserResponce.Height + 50

        btn_OK.Location = New Point(InitialLeft, CurrentTop)
        btn_Cancel.Location = New Point(InitialLeft + 300, CurrentTop)

        ' The form grows with the number of text blocks.
        Me.Height = btn_OK.Location.Y + btn_OK.Height + 60

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        ' Only OK copies the text back; Cancel leaves the caller's response unchanged.
        wrk_UserResponceText(0) = tbox_UserResponce.Text

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

End Class
