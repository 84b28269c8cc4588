Public Class frm_ChOss1Msg
    '
    ' Display an explanatory message on the screen - behaves like a message box
    '    - lets the user know what error conditions exist and what actions are required to correct
    '    - has buttons that allow the user to make decisions e.g. Yes or No ; Cancel etc
    ' Message are composed of up to 10 lines of the screen
    '    heading - Warning or Error
    '    Confirmation - what the program is doing which indicates the warning or Error
    '    Explanation - why the program is reporting this warning or Error
    '    Action - what needs to happen for this warning or error to be corrected
    '    Question - asked as part of the action after the action has occurred
    '   list of Errors preceded by +
    '   list of warnings preceded by -
    '

    Private lc_Errors As New ArrayList
    Private lc_Warnings As New ArrayList
    Private lc_Layout As Integer

    ''' <summary>
    ''' new_Layout must be 1 to 5; each number picks the texts, the visible text box and the
    ''' buttons. Passing Nothing for either list throws when its Count is read.
    ''' </summary>
    Public Sub New(ByVal new_Layout As Integer, ByRef new_Errors As ArrayList, ByRef new_Warnings As ArrayList)

        ' Prepare Form to show information on Warnings and Errors to the user
        ' Arguments: 1. screen layout 
        '            2. list of errors
        '            3. list of warnings

        '     define the screen form and controls
        InitializeComponent()

        ' load the warning and error layout number
        lc_Layout = new_Layout

        '       load the list of errors into a local reference copy
        For i = 0 To new_Errors.Count - 1
            ' The items are copied into this form's own lists, so adding or removing entries in
            ' the caller's lists later does not change what the dialog shows.
            lc_Errors.Add(new_Errors.Item(i))
        Next

        '       load the list oof warnings into a local reference copy
        For i = 0 To new_Warnings.Count - 1
            lc_Warnings.Add(new_Warnings.Item(i))
        Next

    End Sub



    Private Sub ChOss1Msg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ApplyLanguage()

        ConfigureScreenLayout(lc_Layout)

        ' Focus goes to a label first; the Activated handler then moves it to the default button
        ' for the layout.
        lbl_Heading.Focus()

    End Sub

    ''' <summary>
    ''' Activated fires every time the form regains activation, so the default button is focused
    ''' again each time. Layout 2 defaults to No, 3 and 5 to Yes, and 4 to Cancel.
    ''' </summary>
    Private Sub ChOss1Msg_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' set the cursor in the active OK, Yes, No, Cancel button - otherwise no button is initially highlighted

        Select Case lc_Layout
            Case 1
                btn_OK.Focus()
            Case 2
                btn_No.Focus()
            Case 3
                btn_Yes.Focus()
            Case 4
                btn_Cancel.Focus()
            Case 5
                btn_Yes.Focus()
            Case Else
                ' Any layout outside 1 to 5 shows this message on every activation, and no button
                ' gets focus.
                MsgBox("Internal Error")
        End Select

    End Sub


    Private Sub ApplyLanguage()

        ' Apply language translation to screen - sets up the language and the display Layout and the language

        Me.Text = "Warnings and Errors"

        ' The button captions come from M15, so only the window title stays fixed in English.
        btn_OK.Text = M15.txtComT010
        btn_Yes.Text = M15.txtComT017
        btn_No.Text = M15.txtComT018
        btn_Cancel.Text = M15.txtComT011

    End Sub


    Private Sub ConfigureScreenLayout(ByVal ScreenLayout As Integer)

        'This routine configures the screen layout

        Dim s_LeftMargin As Integer = 30
        Dim s_TopMargin As Integer = 30
        Dim ActionsButtonsTop As Integer

        Dim LineSpacing As Integer = 5

        Dim ActionsButtonsHeight As Integer

        Dim FormSize As Integer

        Dim ErrorsHeight As Integer
        Dim WarningsHeight As Integer
        Dim HeadingHeight As Integer
        Dim InfoHeight As Integer
        Dim ActionHeight As Integer
        Dim QuestionHeight As Integer

        Dim loopIndex As Integer

        ' define standard lable font sizes
        lbl_Heading.Font = New System.Drawing.Font(spScreenFontName, 12, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        lbl_Info.Font = New System.Drawing.Font(spScreenFontName, 10, System.Drawing.FontStyle.Regular)
        lbl_Action.Font = New System.Drawing.Font(spScreenFontName, 10, System.Drawing.FontStyle.Regular)
        lbl_Question.Font = New System.Drawing.Font(spScreenFontName, 10, System.Drawing.FontStyle.Regular)

        ' set up the lables to allow autosize
        lbl_Heading.AutoSize = True
        lbl_Info.AutoSize = True
        lbl_Action.AutoSize = True
        lbl_Question.AutoSize = True

        ' Set Content of Labels, lable positions and dimensions
        Select Case ScreenLayout
            Case 1  ' OK function only - output error messages
                lbl_Heading.Text = M15.txtF25T502
                lbl_Info.Text = M15.txtF25T521 + vbCrLf + M15.txtF25T522
                lbl_Question.Text = ""
                lbl_Action.Text = M15.txtF25T541
            Case 2  ' Yes/No function only that warning to be resolved or proceed anyway - output warning messages
                lbl_Heading.Text = M15.txtF25T501
                lbl_Info.Text = M15.txtF25T511 + vbCrLf + M15.txtF25T512
                lbl_Question.Text = M15.txtF25T531
                lbl_Action.Text = M15.txtF25T542
            Case 3  ' Yes/No function only that error to be resolved or abort - output error messages
                lbl_Heading.Text = M15.txtF25T502
                lbl_Info.Text = M15.txtF25T521 + vbCrLf + M15.txtF25T522
                lbl_Question.Text = M15.txtF25T532
                lbl_Action.Text = M15.txtF25T543
            Case 4  ' Yes/No/Cancel function - warning to be resolved, proceed anyway or Cancel- output warning messages
                lbl_Heading.Text = M15.txtF25T501
                lbl_Info.Text = M15.txtF25T511 + vbCrLf + M15.txtF25T512
                lbl_Question.Text = M15.txtF25T531
                lbl_Action.Text = M15.txtF25T544
            Case 5  ' Yes/No function only that any error must be resolved or progranm terminated - output error and warning messages
                lbl_Heading.Text = M15.txtF25T501
                lbl_Info.Text = M15.txtF25T511 + vbCrLf + M15.txtF25T513
                lbl_Question.Text = M15.txtF25T532
                lbl_Action.Text = M15.txtF25T545
            ' An unknown layout only shows a message. The labels keep their designer text, and
            ' layout continues with those heights.
            Case Else
                MsgBox("Internal Error")
        End Select

        ' calculate the height of the different components
        HeadingHeight = lbl_Heading.Height
        InfoHeight = lbl_Info.Height
        ActionHeight = lbl_Action.Height
        QuestionHeight = lbl_Question.Height
        ' Layout 1 has no question, but an empty AutoSize label still keeps some height. Treating
        ' it as 0 pulls the text boxes up so no blank gap is left.
        If lbl_Question.Text = "" Then
            QuestionHeight = 0
        End If

        ' set position for lables
        lbl_Heading.Location = New System.Drawing.Point(s_LeftMargin, s_TopMargin)
        ' The heading sits at (30, 30). The info label goes two spacings (10 pixels) below the
        ' heading, and each later label goes one spacing (5 pixels) below the one before.
        lbl_Info.Location = New System.Drawing.Point(s_LeftMargin, lbl_Heading.Location.Y + HeadingHeight + LineSpacing + LineSpacing)
        lbl_Action.Location = New System.Drawing.Point(s_LeftMargin, lbl_Info.Location.Y + InfoHeight + LineSpacing)
        lbl_Question.Location = New System.Drawing.Point(s_LeftMargin, lbl_Action.Location.Y + ActionHeight + LineSpacing)

        ' locate and configure details of dialougue box for errors
        Dim EtxtFontForDialoag As New System.Drawing.Font("Arial", 12, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        tbox_Errors.Font = EtxtFontForDialoag
        tbox_Errors.BorderStyle = BorderStyle.Fixed3D
        tbox_Errors.ReadOnly = True
        tbox_Errors.TabStop = False
        ' locate and configure details of dialougue box for warnings
        tbox_Warnings.Font = EtxtFontForDialoag
        tbox_Warnings.BorderStyle = BorderStyle.Fixed3D
        tbox_Warnings.ReadOnly = True
        tbox_Warnings.TabStop = False

        ' set background colour for text boxes
        tbox_Errors.BackColor = Color.Red
        tbox_Warnings.BackColor = Color.Yellow

        ' load errors into textbox
        For loopIndex = 1 To lc_Errors.Count - 1
            tbox_Errors.Text = tbox_Errors.Text + " - " + CType(lc_Errors.Item(loopIndex), String) + vbCrLf
        Next

        ' load warnings into textbox
        For loopIndex = 1 To lc_Warnings.Count - 1
            tbox_Warnings.Text = tbox_Warnings.Text + " - " + CType(lc_Warnings.Item(loopIndex), String) + vbCrLf
        Next

        ' set width of feeds
        FormSize = Me.Width - (2 * s_LeftMargin)

        ' set display height for the text boxes
        ErrorsHeight = lc_Errors.Count * 20
        WarningsHeight = lc_Warnings.Count * 20

        ' set size and position of both text boxes
        tbox_Errors.Location = New System.Drawing.Point(s_LeftMargin, lbl_Question.Location.Y + QuestionHeight + LineSpacing + LineSpacing)
        tbox_Warnings.Location = New System.Drawing.Point(s_LeftMargin, lbl_Question.Location.Y + QuestionHeight + LineSpacing + LineSpacing)

        tbox_Errors.Width = FormSize
        tbox_Warnings.Width = FormSize
        tbox_Errors.Height = ErrorsHeight
        tbox_Warnings.Height = WarningsHeight

        '  Set Location and dimensions of the button area - allow button widths to auto size
        ' setup the button locations and width to reflect the screen layout
        Select Case ScreenLayout
            Case 1  ' OK function only - tbox_Errors visible
                tbox_Errors.Visible = True
                tbox_Warnings.Visible = False
                ' Both text boxes share the same top, so taking tbox_Errors.Location.Y in every
                ' layout gives the same result. Only the height of the visible box moves the
                ' buttons down.
                ActionsButtonsTop = tbox_Errors.Location.Y + ErrorsHeight + 3 * LineSpacing
            Case 2  ' Yes/No function only that warning to be resolved or proceed anyway - tbox_Warnings visible
                tbox_Warnings.Visible = True
                tbox_Errors.Visible = False
                ActionsButtonsTop = tbox_Errors.Location.Y + WarningsHeight + 3 * LineSpacing
            Case 3  ' Yes/No function only that error to be resolved or abort - tbox_Errors visible
                tbox_Errors.Visible = True
                tbox_Warnings.Visible = False
                ActionsButtonsTop = tbox_Errors.Location.Y + ErrorsHeight + 3 * LineSpacing
            Case 4  ' Yes/No/Cancel function - warning to be resolved, proceed anyway or Cancel- tbox_Warnings visible
                tbox_Warnings.Visible = True
                tbox_Errors.Visible = False
                ActionsButtonsTop = tbox_Errors.Location.Y + WarningsHeight + 3 * LineSpacing
            Case 5  ' Yes/No function only that any error must be resolved or progranm terminated - tbox_Warnings visible
                tbox_Warnings.Visible = True
                tbox_Errors.Visible = False
                ActionsButtonsTop = tbox_Errors.Location.Y + WarningsHeight + 3 * LineSpacing
            Case Else
                MsgBox("Internal Error")
        End Select

        ' set button height and locations and visibility
        ActionsButtonsHeight = 40
        ' Only the vertical position changes; each button keeps its horizontal position from the
        ' designer.
        btn_OK.Location = New System.Drawing.Point(btn_OK.Location.X, ActionsButtonsTop)
        btn_Yes.Location = New System.Drawing.Point(btn_Yes.Location.X, ActionsButtonsTop)
        btn_No.Location = New System.Drawing.Point(btn_No.Location.X, ActionsButtonsTop)
        btn_Cancel.Location = New System.Drawing.Point(btn_Cancel.Location.X, ActionsButtonsTop)
        btn_OK.Height = ActionsButtonsHeight
        btn_Yes.Height = ActionsButtonsHeight
        btn_No.Height = ActionsButtonsHeight
        btn_Cancel.Height = ActionsButtonsHeight

        ' set form start location and dimensions to handle different screen layouts.
        FormSize = Me.Height - Me.ClientRectangle.Height
        ' Centres the dialog horizontally over F0's client area, 30 pixels from the top of the
        ' screen. This depends on F0 already having its final size.
        Me.Location = New System.Drawing.Point(CInt(F0.ClientRectangle.Width / 2) - CInt(Me.Width / 2), 30)
        Me.Height = FormSize + btn_OK.Location.Y + ActionsButtonsHeight + 3 * LineSpacing

        ' set up the button configuration  - set visibility 
        Select Case ScreenLayout
            Case 1
                btn_OK.Visible = True
                btn_Yes.Visible = False
                btn_No.Visible = False
                btn_Cancel.Visible = False
            Case 2
                btn_OK.Visible = False
                btn_Yes.Visible = True
                btn_No.Visible = True
                btn_Cancel.Visible = False
            Case 3
                btn_OK.Visible = False
                btn_Yes.Visible = True
                btn_No.Visible = True
                btn_Cancel.Visible = False
            Case 4
                btn_OK.Visible = False
                btn_Yes.Visible = True
                btn_No.Visible = True
                btn_Cancel.Visible = True
            Case 5
                btn_OK.Visible = False
                btn_Yes.Visible = True
                btn_No.Visible = True
                btn_Cancel.Visible = False
            Case Else
                MsgBox("Internal Error")
        End Select

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        ' The caller reads this value as the result of ShowDialog.
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btn_Yes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Yes.Click

        Me.DialogResult = DialogResult.Yes
        Me.Close()

    End Sub

    Private Sub btn_No_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_No.Click

        Me.DialogResult = DialogResult.No
        Me.Close()

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub


    ''' <summary>
    ''' Focus is pushed back to the heading so the read-only errors box never holds the caret, for
    ''' example after a mouse click.
    ''' </summary>
    Private Sub tbox_Errors_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbox_Errors.GotFocus

        lbl_Heading.Focus()

    End Sub
End Class
