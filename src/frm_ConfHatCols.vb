''' <summary>
''' Edits a numbered list of hat colours, each shown as a row with a read-only name box, an editable
''' box whose background is the colour, and a read-only short code box. The constructor stores the
''' mode and a line count, then Load checks the mode, fills the heading and info texts, and builds
''' the rows from either the predefined sequence in M12 ("Default") or M3b.Comp ("ThisComp").
''' Clicking any box in a row opens frm_PreDefCols to pick a replacement. Save copies every row back
''' to its source, and Close reports whether a save happened.
''' </summary>
Public Class frm_ConfHatCols

    ''' <summary>
    ''' Count of rows built and saved: M12.GP_MaxNumLines in "Default" mode, the constructor's line
    ''' count in "ThisComp" mode; it stays 0 if the mode is rejected.
    ''' </summary>
    Private NumUsedControls As Integer
    ''' <summary>
    ''' Set by any Save and never cleared, so Close returns OK even if edits made after that save
    ''' were not saved.
    ''' </summary>
    Private ThisFormHaveSavedChanges As Boolean = False

    Private lcMode As String
    Private lcMaxUsedLines As Integer
    ''' <summary>
    ''' Must run before Load, because Load reads lcMode and lcMaxUsedLines to choose the texts, the
    ''' data source and the row count.
    ''' </summary>
    Public Sub New(ByVal newMode As String, ByVal newMaxUsedLines As Integer)
        Me.InitializeComponent()
        lcMode = newMode
        If lcMode = "ThisComp" Then
        End If
        lcMaxUsedLines = newMaxUsedLines
    End Sub

    Private Sub ConfHatCols_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Centres the form horizontally over M11.F0, 30 pixels from the top; for example, a
        ' 1000-wide owner and a 600-wide form give x = 500 - 300 = 200.
        Me.Location = New Point(CInt(M11.F0.Width / 2) - CInt(Me.Width / 2), 30)
        Me.AutoSize = True
        ' Any other mode stops Load here, so no rows are created and Save loops zero times.
        If lcMode <> "Default" And lcMode <> "ThisComp" Then
            MsgBox("Internal ERROR: Invalied Mode")
            Exit Sub
        End If
        '//////////////////////////////////////////////////////////////
        ApplyLanguage()
        '//////////////////////////////////////////////////////////////
        lbl_Heading.Location = New Point(20, 20)

        tbox_Info.Location = New Point(20, 60)
        tbox_Info.Font = New Font(M12.spScreenFontName, M12.spScreenFontSize, FontStyle.Regular)
        tbox_Info.Width = 550
        tbox_Info.Height = 100
        tbox_Info.ReadOnly = True
        tbox_Info.TabStop = False
        tbox_Info.BorderStyle = BorderStyle.None

        ' Heading and info texts differ by mode; both variants end with the same two shared
        ' paragraphs.
        Select Case lcMode
            Case "Default"
                ConfigLeadTextsDafault()
            Case "ThisComp"
                ConfigLeadTextsThisComp()
        End Select

        Select Case lcMode
            Case "Default"
                NumUsedControls = M12.GP_MaxNumLines
            Case "ThisComp"
                NumUsedControls = lcMaxUsedLines
        End Select

        CreateControls()

    End Sub

    Private Sub ApplyLanguage()
        Me.btn_Save.Text = M15.txtComT001
        Me.btn_Close.Text = M15.txtComT002
    End Sub

    Private Sub ConfigLeadTextsDafault()
        Me.Text = M15.txtF31T311
        Me.lbl_Heading.Text = M15.txtF31T312
        Dim Temp01 As String = M15.txtF31T313 & ControlChars.NewLine & ControlChars.NewLine
        Dim Temp02 As String = M15.txtF31T301 & ControlChars.NewLine & ControlChars.NewLine
        Dim Temp03 As String = M15.txtF31T302
        Me.tbox_Info.Text = Temp01 & Temp02 & Temp03
    End Sub

    Private Sub ConfigLeadTextsThisComp()
        Me.Text = M15.txtF31T321
        Me.lbl_Heading.Text = M15.txtF31T322
        Dim Temp01 As String = M15.txtF31T323 & ControlChars.NewLine & ControlChars.NewLine
        Dim Temp02 As String = M15.txtF31T301 & ControlChars.NewLine & ControlChars.NewLine
        Dim Temp03 As String = M15.txtF31T302
        Me.tbox_Info.Text = Temp01 & Temp02 & Temp03
    End Sub

    ''' <summary>
    ''' Row arrays are 1-based; element 0 is allocated but never used.
    ''' </summary>
    Private tbox_Name() As TextBox
    Private tbox_ShortCode() As TextBox
    Private tbox_Color() As TextBox
    Private Sub CreateControls()
        Dim lcX01 As Integer
        Dim lcX02 As Integer
        Dim lcY As Integer
        Dim lcY01ColNames As Integer
        Dim lcY02Color As Integer
        Dim lcY03ShortCode As Integer
        Dim lcLineIndex As Integer
        ' Columns sit at x = 20 (name), 120 (colour) and 250 (short code), despite the Y in the
        ' variable names; rows start at y = 200.
        lcX01 = 20
        lcY01ColNames = 120
        lcY02Color = 250
        lcY03ShortCode = 200
        lcY = lcY03ShortCode
        ' Sized to the configured maximum rather than to NumUsedControls.
        ReDim tbox_Name(M12.GP_MaxNumLines)
        ReDim tbox_ShortCode(M12.GP_MaxNumLines)
        ReDim tbox_Color(M12.GP_MaxNumLines)
        For lcLineIndex = 1 To NumUsedControls
            'Create Activity Name
            lcX02 = lcX01
            tbox_Name(lcLineIndex) = New TextBox
            ' The row index is stored as the control's Name so the shared click handler can find
            ' the row's other boxes.
            tbox_Name(lcLineIndex).Name = CStr(lcLineIndex)
            tbox_Name(lcLineIndex).ReadOnly = True
            tbox_Name(lcLineIndex).TabStop = False
            tbox_Name(lcLineIndex).Font = New Drawing.Font("Arial", 14, FontStyle.Italic Or FontStyle.Bold)
            tbox_Name(lcLineIndex).Location = New Point(lcX02, lcY)
            '///////////////////////////////////////////
            AddHandler tbox_Name(lcLineIndex).Click, AddressOf Handler_Color_Click
            '///////////////////////////////////////////
            AddHandler tbox_Name(lcLineIndex).MouseMove, AddressOf Handler_SetMouse
            Me.Controls.Add(tbox_Name(lcLineIndex))
            'Create Color
            lcX02 = lcY01ColNames
            tbox_Color(lcLineIndex) = New TextBox
            tbox_Color(lcLineIndex).Name = CStr(lcLineIndex)
            tbox_Color(lcLineIndex).Font = New Drawing.Font("Arial", 14, FontStyle.Italic Or FontStyle.Bold)
            tbox_Color(lcLineIndex).Location = New Point(lcX02, lcY)
            '///////////////////////////////////////////
            AddHandler tbox_Color(lcLineIndex).Click, AddressOf Handler_Color_Click
            '///////////////////////////////////////////
            AddHandler tbox_Color(lcLineIndex).MouseMove, AddressOf Handler_SetMouse
            Me.Controls.Add(tbox_Color(lcLineIndex))
            ' Cretae ShortCode
            lcX02 = lcY02Color
            tbox_ShortCode(lcLineIndex) = New TextBox
            tbox_ShortCode(lcLineIndex).Name = CStr(lcLineIndex)
            tbox_ShortCode(lcLineIndex).ReadOnly = True
            tbox_ShortCode(lcLineIndex).TabStop = False
            tbox_ShortCode(lcLineIndex).Font = New Drawing.Font("Arial", 14, FontStyle.Italic Or FontStyle.Bold)
            tbox_ShortCode(lcLineIndex).Location = New Point(lcX02, lcY)
            '///////////////////////////////////////////
            AddHandler tbox_ShortCode(lcLineIndex).Click, AddressOf Handler_Color_Click
            '///////////////////////////////////////////
            AddHandler tbox_ShortCode(lcLineIndex).MouseMove, AddressOf Handler_SetMouse
            Me.Controls.Add(tbox_ShortCode(lcLineIndex))
            ' Each row is 50 pixels below the previous one; with three rows lcY ends at 350.
            lcY = lcY + 50
        Next lcLineIndex
        ' Leaves 40 pixels below the last row; three rows give a height of 390.
        Me.Height = lcY + 40
        Select Case lcMode
            Case "Default"
                For lcLineIndex = 1 To NumUsedControls
                    Me.tbox_Name(lcLineIndex).Text = M12.spPreDefHatColSeqName(lcLineIndex)
                    Me.tbox_ShortCode(lcLineIndex).Text = M12.spPreDefHatColSeqShortCode(lcLineIndex)
                    ' A row with an empty name shows the form's own background, so unused slots
                    ' show no colour swatch.
                    If M12.spPreDefHatColSeqName(lcLineIndex) = "" Then
                        Me.tbox_Color(lcLineIndex).BackColor = Me.BackColor
                    Else
                        Me.tbox_Color(lcLineIndex).BackColor = M12.spPreDefHatColSeqColour(lcLineIndex)
                    End If
                Next lcLineIndex
            Case "ThisComp"
                For lcLineIndex = 1 To NumUsedControls
                    Me.tbox_Name(lcLineIndex).Text = M3b.Comp.OSSTPIHatColName(lcLineIndex)
                    Me.tbox_ShortCode(lcLineIndex).Text = M3b.Comp.OSSTPIHatColShortCode(lcLineIndex)
                    If M3b.Comp.OSSTPIHatColName(lcLineIndex) = "" Then
                        Me.tbox_Color(lcLineIndex).BackColor = Me.BackColor
                    Else
                        Me.tbox_Color(lcLineIndex).BackColor = M3b.Comp.OSSTPIHatColor(lcLineIndex)
                    End If
                Next lcLineIndex
        End Select
    End Sub

    ''' <summary>
    ''' Shared by all three boxes of every row, so clicking any of them replaces the whole row.
    ''' </summary>
    Private Sub Handler_Color_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim lcRow As Integer
        ' Turns the control's Name back into the row index set in CreateControls.
        lcRow = CInt(CType(Sender, TextBox).Name)
        Dim lcDialog As frm_PreDefCols
        Dim lcAnswer As System.Windows.Forms.DialogResult
        ' These one-element arrays are handed to the picker in "Choose" mode, and their element 0
        ' is read back as the selection after OK.
        Dim lcColNames(0) As String
        Dim lcColCodes(0) As String
        Dim lcColColor(0) As Color
        lcDialog = New frm_PreDefCols("Choose", lcColNames, lcColCodes, lcColColor)
        lcAnswer = lcDialog.ShowDialog
        ' On any other result the row is left unchanged.
        If lcAnswer = DialogResult.OK Then
            tbox_Name(lcRow).Text = lcColNames(0)
            tbox_ShortCode(lcRow).Text = lcColCodes(0)
            tbox_Color(lcRow).BackColor = lcColColor(0)
        End If
        lcDialog.Dispose()    'Garbchaselection
    End Sub

    ''' <summary>
    ''' Attached to every row box's MouseMove, so hovering a box sets the form's cursor to the
    ''' arrow.
    ''' </summary>
    Private Sub Handler_SetMouse(ByVal Sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Each mode writes only the first NumUsedControls entries back, so source entries beyond that
    ''' are left as they were.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click

        Dim lcX As Integer
        Dim lcSucc As Boolean
        Select Case lcMode
            Case "Default"
                For lcX = 1 To Me.NumUsedControls
                    M12.spPreDefHatColSeqName(lcX) = tbox_Name(lcX).Text
                    M12.spPreDefHatColSeqShortCode(lcX) = Me.tbox_ShortCode(lcX).Text
                    M12.spPreDefHatColSeqColour(lcX) = Me.tbox_Color(lcX).BackColor
                Next lcX
                ' Rebuilds M13.xGPColors with the same 1-based layout, copying each colour's R, G
                ' and B components from the updated M12 sequence.
                ReDim M13.xGPColors(Me.NumUsedControls)
                For lcX = 1 To Me.NumUsedControls
                    M13.xGPColors(lcX).ColorName = M12.spPreDefHatColSeqName(lcX)
                    M13.xGPColors(lcX).ColorShortCode = M12.spPreDefHatColSeqShortCode(lcX)
                    M13.xGPColors(lcX).CompR = M12.spPreDefHatColSeqColour(lcX).R
                    M13.xGPColors(lcX).CompG = M12.spPreDefHatColSeqColour(lcX).G
                    M13.xGPColors(lcX).CompB = M12.spPreDefHatColSeqColour(lcX).B
                Next lcX
                ' The success flag returned by the write is not checked here.
                M3.xWriteColorFile("PreDefHatColSeq.dat", M13.xGPColors, lcSucc)
            ' In this mode the edits are stored only in M3b.Comp, and this method writes no file.
            Case "ThisComp"
                For lcX = 1 To Me.NumUsedControls
                    M3b.Comp.OSSTPIHatColName(lcX) = tbox_Name(lcX).Text
                    M3b.Comp.OSSTPIHatColShortCode(lcX) = tbox_ShortCode(lcX).Text
                    M3b.Comp.OSSTPIHatColor(lcX) = tbox_Color(lcX).BackColor
                Next lcX
        End Select
        ThisFormHaveSavedChanges = True
    End Sub


    ''' <summary>
    ''' Setting DialogResult closes the form when it is shown modally, and the result tells the
    ''' caller whether a Save happened.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        If ThisFormHaveSavedChanges = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

End Class
