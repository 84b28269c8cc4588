''' <summary>
''' Shows a message whose first string is a heading and whose other strings sit on fixed rows
''' beneath it, with a closing hint and an OK button; clicking the form or the button closes it.
''' </summary>
Public Class frm_GenMsg
    Private lbl_Heading As Label
    Private lbl_Line() As Label
    Private lbl_ClickAnywhere As Label
    Private WithEvents btn_OK As Button

    Dim NumLines As Integer
    Dim LblLocationY() As Integer
    Dim wrk_Line() As String

    Public Sub New(ByVal new_Line() As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wrk_Line = new_Line

    End Sub

    Private Sub btn_OK_Click(sender As System.Object, e As System.EventArgs) Handles btn_OK.Click
        Me.Close()
    End Sub

    Private Sub frm_GenMsg_Click(sender As Object, e As System.EventArgs) Handles Me.Click
        Me.Close()
    End Sub

    Private Sub frm_GenMsg_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim LineNo As Integer

        Text = "Please Note"
        If tpAutoTest Then
            Text = wrk_Line(0)
        End If

        NumLines = wrk_Line.GetUpperBound(0)

        ReDim lbl_Line(NumLines)
        ' Only rows 1 to 4 have a Y position, so the array may hold at most five strings.
        ReDim LblLocationY(4)   ' Hard coded 4 lines as display is not designed to go and examine how much space is needed and adjust accordingly for any number of lines

        LblLocationY(1) = 100
        LblLocationY(2) = 150
        LblLocationY(3) = 200
        LblLocationY(4) = 250

        lbl_Heading = New Label
        lbl_Heading.Location = New Point(50, 50)
        lbl_Heading.Font = New Font("Arial", 20, FontStyle.Italic Or FontStyle.Bold)
        lbl_Heading.AutoSize = True
        lbl_Heading.Text = wrk_Line(0)
        Me.Controls.Add(lbl_Heading)

        ' lbl_Line(0) ignored as special heading case dealt with already
        For LineNo = 1 To NumLines
            lbl_Line(LineNo) = New Label
            lbl_Line(LineNo).Location = New Point(50, LblLocationY(LineNo))
            lbl_Line(LineNo).Font = New Font("Arial", 12, FontStyle.Bold)
            lbl_Line(LineNo).AutoSize = True
            lbl_Line(LineNo).Text = wrk_Line(LineNo)
            Me.Controls.Add(lbl_Line(LineNo))
        Next

        lbl_ClickAnywhere = New Label
        ' The hint and the OK button sit 50 below the last line: with two lines that is Y 200, and
        ' the form height becomes 280.
        lbl_ClickAnywhere.Location = New Point(50, LblLocationY(NumLines) + 50)
        lbl_ClickAnywhere.Font = New Font("Arial", 8, FontStyle.Regular)
        lbl_ClickAnywhere.AutoSize = True
        lbl_ClickAnywhere.Text = "Click anywhere inside this message window to close it..."
        Me.Controls.Add(lbl_ClickAnywhere)

        btn_OK = New Button
        btn_OK.Text = "OK"
        Me.Controls.Add(btn_OK)

        ' The width is 90% of F0's width, and the form is centred on F0 horizontally, 30 from the
        ' top.
        Me.Width = (0.9 * F0.Width)
        Me.Height = lbl_ClickAnywhere.Location.Y + 80
        Me.Location = New Point(CInt(F0.Width / 2) - CInt(Me.Width / 2), 30)
        btn_OK.Location = New Point(Me.Width - 100, (LblLocationY(NumLines) + 50))
    End Sub
End Class
