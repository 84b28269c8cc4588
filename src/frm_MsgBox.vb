''' <summary>
''' Which explanation appears depends on AccessibleName, which the caller sets before showing the
''' form: "Default" or "LowerFinals".
''' </summary>
Public Class frm_MsgBox
    Dim HeaderFont As New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
    Dim LineFont As New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
    ''' <summary>
    ''' nl2 separates paragraphs in the description. The last line of each text has none, so nothing
    ''' trails after it.
    ''' </summary>
    Dim nl As String = vbCrLf
    Dim nl2 As String = vbCrLf & vbCrLf

    Private Sub frm_MsgBox_Load(sender As System.Object,
                                e As System.EventArgs) Handles MyBase.Load

        ControlBox = False                  ' OK only choice
        Me.Size = New Size(900, 400)        ' decide size
        Me.Location = New Point(150, 150)   ' move away from corner
        Me.Text = "Configuration Info"   ' heading

        ' Set parameters for textbox
        rtbox_Description.ReadOnly = True
        rtbox_Description.TabStop = False

        ' These sizes come from the Size set above: 900 x 400 gives an 800 x 350 box. They must
        ' stay after that assignment.
        rtbox_Description.Width = Me.Width - 100
        rtbox_Description.Height = Me.Height - 50

        rtbox_Description.BorderStyle = BorderStyle.None
        ' Using the form's BackColor makes the borderless read-only box look like plain text.
        rtbox_Description.BackColor = BackColor

    End Sub


    ''' <summary>
    ''' For "Default", only 0 or 1 semi-finals produce text. Any other count leaves the designer's
    ''' placeholder heading and description.
    ''' </summary>
    Private Sub frm_MsgBox_Shown(sender As Object,
                                 e As System.EventArgs) Handles Me.Shown

        lbl_Heading.Font = HeaderFont
        rtbox_Description.Font = LineFont

        ' #50......Configuration Info

        If Me.AccessibleName = "Default" Then
            ' Default configuration with or without SF
            If Comp.NumSemiFinals = 0 Then

                ' Final Only
                DisplayDefaultConfigInfoFinal()

            ElseIf Comp.NumSemiFinals = 1 Then

                ' 1 SF and 1 Final
                DisplayDefaultConfigInfoSF()

            End If

        ElseIf Me.AccessibleName = "LowerFinals" Then

            ' Lower Final (IMGA)
            DisplayLowerFinalsConfigInfo()

        Else
            ' Reached for any AccessibleName other than the two handled above.
            MsgBox("ERROR")
        End If

    End Sub

    Private Sub DisplayDefaultConfigInfoFinal()

        ' #94......The default configuration of B-Final until Z-Final can not be overwritten in .frm_Main, but it is possible to adjust the number of Final lines.

        Dim Header As String
        Dim Line1 As String
        Dim Line2 As String


        Header = "Using Default Configuration"
        Line1 = "This configuration is the most commonly used when hosting a competition." & nl2
        Line2 = "You may alter the number of Finals (A, B, C etc.) and the number of lines used in each of them."

        lbl_Heading.Text = Header
        rtbox_Description.Text = Line1 & Line2

    End Sub

    Private Sub DisplayDefaultConfigInfoSF()

        ' #94......The default configuration of B-Final until Z-Final can not be overwritten in .frm_Main, but it is possible to adjust the number of Final lines.

        Dim Header As String
        Dim Line1 As String
        Dim Line2 As String
        Dim Line3 As String


        Header = "Using Default Configuration"
        Line1 = "This configuration is the most commonly used when hosting competitions with Semi-Finals." & nl2
        Line2 = "You may alter the number of Semi-Finals and/or Finals and the number of lines used in each of them." & nl2
        Line3 = "If you are hosting an IMGA sactioned competition you may be required to use the configuration named 'Lower Finals (IMGA)'"

        lbl_Heading.Text = Header
        rtbox_Description.Text = Line1 & Line2 & Line3

    End Sub

    Private Sub DisplayLowerFinalsConfigInfo()

        ' #129.....Lower Finals (IMGA) #95.......Lower Finals configuration can not be overwritten in treeview.

        Dim Header As String
        Dim Line1 As String
        Dim Line2 As String
        Dim Line3 As String
        Dim Line4 As String
        Dim Line5 As String
        Dim Line6 As String


        Header = "Using Lower Finals (IMGA) Configuration"
        Line1 = "The Semi-Finals and the Finals will be configured acording to the IMGA rules." & nl2
        Line2 = "This configuration can not be overwritten, but it is possible to adjust the number of lines." & nl2
        Line3 = "However, the lines in both the Semi-Finals and the A/B-Finals must be the same." & nl2
        Line4 = "The number of lines in the Lower Finals can be adjusted as needed, but all partisipants must be used for the initial configuration." & nl2
        Line5 = "The actual number of lines in the Lower Finals and their lines can later be adjusted using the 'Score Sheet Corrections' button." & nl2
        Line6 = "It is also possible to increase or decrease the actual number of lower finals."

        lbl_Heading.Text = Header
        rtbox_Description.Text = Line1 & Line2 & Line3 & Line4 & Line5 & Line6

    End Sub

    Private Sub btn_OK_Click(sender As System.Object,
                             e As System.EventArgs) Handles btn_OK.Click

        ' After Dispose this instance cannot be shown again, so each display needs a new
        ' frm_MsgBox.
        Me.Close()
        Me.Dispose()

    End Sub

End Class
