Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Security.Permissions
Partial Public Class frm_OSS
    Inherits Form

    Private PreparedOSSLines As Integer
    Private NumCtrls As Integer
    Private CtrlInitialVisibleState As Boolean
    Private X2, X3, X5, X6 As Integer
    Private Y2, Y3, Y4, Y5, YCL As Integer

#Region "   OSS Form Data Panel"

    ''' <summary>
    ''' Builds the whole scoring grid on pnl_FormDataInfo: Team ID and hat colour boxes at both
    ''' ends, one entry column and one sum column per race, then penalty, total, correction factor,
    ''' grand total, best finish and position columns, followed by the task buttons. Every loop
    ''' starts at index 1, so slot 0 of each array stays Nothing, except lbl_TBeF(0) in auto test
    ''' mode. ReDim without Preserve drops any references the arrays held before.
    ''' </summary>
    Private Sub CreateOSSPanel()

        '   Dynamically add controls on the OSS panel.
        ReDim pnl_TeamID(2)                                                         ' Team ID Panels
        ReDim lbl_TeamID(2)                                                         ' Team ID Labels
        ReDim rbtn_TeamID1(2)                                                       ' Race 1 Team ID Radio Buttons
        ReDim rbtn_TeamID2(2)                                                       ' Race 2 Team ID Radio Buttons
        ReDim rbtn_TeamID3(2)                                                       ' Race 3 Team ID Radio Buttons
        ReDim rbtn_TeamID4(2)                                                       ' Race 4 Team ID Radio Buttons

        ReDim tbox_TeamID1(PreparedOSSLines)                                        ' Team ID Start line Text Boxes
        ReDim tbox_TeamID2(PreparedOSSLines)                                        ' Team ID End line Text Boxes
        ReDim tbox_TeamHCN1(PreparedOSSLines)                                       ' Hat Color No Text Boxes
        ReDim tbox_TeamHCo1(PreparedOSSLines)                                       ' Hat Color Text Boxes
        ReDim tbox_TeamHCN2(PreparedOSSLines)                                       ' Hat Color No Text Boxes
        ReDim tbox_TeamHCo2(PreparedOSSLines)                                       ' Hat Color Text Boxes

        ReDim tbox_RRE(PreparedOSSRaces, PreparedOSSLines)                          ' Race X Result Entry Text Boxes
        ReDim tbox_TRRE(PreparedOSSLines)                                           ' Total Race Result Entry Text Boxes
        ReDim tbox_RRS(PreparedOSSRaces, PreparedOSSLines)                          ' Race X Sum Text Boxes

        ReDim tbox_PP(PreparedOSSLines)                                             ' Penalty Points Text Boxes
        ReDim tbox_Totals(PreparedOSSLines)                                         ' Total Team Points Text Boxes
        ReDim tbox_CF(PreparedOSSLines)                                             ' Total Points using Correction Factor
        ReDim tbox_GT(PreparedOSSLines)                                             ' Grand Total Points Text Boxes

        ReDim cbox_TBeF(PreparedOSSLines)                                           ' Team Best Finish Combo Boxes
        ReDim lbl_TBeF(PreparedOSSLines)
        ReDim tbox_Pos(PreparedOSSLines)                                            ' Positions Text Boxes

        ReDim btn_CloseRace(PreparedOSSRaces)                                       ' Close Race X Task Buttons
        ReDim xbtn_ViewResults(2)                                                   ' View Results Task Buttons Index > 0
        ReDim xbtn_TestFill1Race(2)                                                 ' Fill in One Race
        ReDim xbtn_TestFillAllRaces(2)                                              ' Fill in All Race Data
        ReDim xbtn_TestCloseHeat(2)                                                 ' Terminate the Heat


        '   Set the background colour of the panel that stores the variables of the Heats/Sessions
        pnl_FormDataInfo.BackColor = spFormDataDataBackColour

        '   Dynamically create the heading 
        lbl_HeatHeading1 = New Label                                                ' Heat Heading 
        lbl_HeatHeading1.Location = New Point(X1, Y1)                               ' Set Position on Panel
        lbl_HeatHeading1.Text = "Session 2, Heat 1"                                 ' Insert the text to Display
        lbl_HeatHeading1.AutoSize = True                                            ' Control to the size of the text
        lbl_HeatHeading1.Font = New Drawing.Font("Arial", Z1, FontStyle.Bold Or FontStyle.Italic)
        pnl_FormDataInfo.Controls.Add(lbl_HeatHeading1)                             ' Finally, Add Box to OSS Panel
        NumCtrls += 1                                                               ' Just to keep track of number of controls on a Form
        lbl_HeatHeading1.Visible = CtrlInitialVisibleState                          ' Start at initial state

        '   Dynamically create the heading 
        lbl_HeatHeading2 = New Label                                                ' Heat Heading 
        ' This is a right aligned mirror of the first heading: panel width minus label width minus
        ' X1 leaves the same X1 margin on the right. With a panel width of 900, a label width of
        ' 200 and X1 of 10, x is 690. The width is measured on lbl_HeatHeading1 because this
        ' heading copies its text and font.
        lbl_HeatHeading2.Location = New Point(pnl_FormDataInfo.Width - _
                                   FindLabelWidth(lbl_HeatHeading1) - X1, Y1)       ' Set Position on Panel
        lbl_HeatHeading2.Text = lbl_HeatHeading1.Text                               ' Insert the text to Display
        lbl_HeatHeading2.AutoSize = True                                            ' Control to the size of the text
        lbl_HeatHeading2.Font = New Drawing.Font("Arial", Z1, FontStyle.Bold Or FontStyle.Italic)
        pnl_FormDataInfo.Controls.Add(lbl_HeatHeading2)                             ' Finally, Add Box to OSS Panel
        NumCtrls += 1                                                               ' Just to keep track of number of controls on a Form
        lbl_HeatHeading2.Visible = CtrlInitialVisibleState                          ' Start at initial state


#Region "              Add TeamID2 label, textboxes, tbox_TeamHCN2 Controls."

        '   Create Panel Border for Team ID Choices
        pnl_TeamID(1) = New Panel                                                   ' Heat panel
        pnl_TeamID(1).Location = New Point(X1, 60)                                  ' Set Position on Panel
        pnl_TeamID(1).BackColor = Color.Beige                                       ' Can be made transparent
        pnl_TeamID(1).Size = New Size(X3, 50)                                       ' Resize first textbox
        pnl_FormDataInfo.Controls.Add(pnl_TeamID(1))                                ' Add Box to OSS Panel
        NumCtrls += 1                                                               ' Just to keep track of number of controls on a Form
        pnl_TeamID(1).Visible = CtrlInitialVisibleState                             ' Start at initial state

        '   Create Team ID Label
        lbl_TeamID(1) = New Label                                                   ' Race Start and Finish Labels
        lbl_TeamID(1).Location = New Point(10, 5)                                   ' Set Position on Panel
        lbl_TeamID(1).AutoSize = True                                               ' Reduce to size of the text
        lbl_TeamID(1).Font = New Drawing.Font("Arial", 11, FontStyle.Bold Or FontStyle.Italic)
        pnl_TeamID(1).Controls.Add(lbl_TeamID(1))                                   ' Add Label to Panel
        ' NumCtrls also counts controls placed inside pnl_TeamID(1), not only direct children of
        ' pnl_FormDataInfo.
        NumCtrls += 1                                                               ' Just to keep track of number of controls on a Form

        '   Create 4 radio buttons:rbtn_TeamID1(1), rbtn_TeamID2(1), rbtn_TeamID3(1), rbtn_TeamID4(1), 
        '   to choose one of two possible Team ID for the first Race.
        rbtn_TeamID1(1) = New RadioButton                                           ' Radio Button to choose Black Hat
        ' All four radio buttons are placed in pnl_TeamID(1), so Windows Forms treats them as one
        ' group and checking one clears the others. They are spaced 40 pixels apart.
        rbtn_TeamID1(1).Location = New Point(10, 30)
        rbtn_TeamID1(1).AutoSize = True
        rbtn_TeamID1(1).Name = "1"
        AddHandler rbtn_TeamID1(1).Click, AddressOf Handler_xrbtn_TeamID_Click      ' Subsequent Code depends on the Name choice
        pnl_TeamID(1).Controls.Add(rbtn_TeamID1(1))
        NumCtrls += 1
        rbtn_TeamID2(1) = New RadioButton                                           ' Radio Button to choose Black Hat
        rbtn_TeamID2(1).Location = New Point(50, 30)                                ' Set Position on Panel
        rbtn_TeamID2(1).AutoSize = True
        rbtn_TeamID2(1).Name = "2"
        AddHandler rbtn_TeamID2(1).Click, AddressOf Handler_xrbtn_TeamID_Click      ' Subsequent Code depends on the Name choice
        pnl_TeamID(1).Controls.Add(rbtn_TeamID2(1))
        NumCtrls += 1
        rbtn_TeamID3(1) = New RadioButton                                           ' Radio Button to choose Black Hat
        rbtn_TeamID3(1).Location = New Point(90, 30)                                ' Set Position on Panel
        rbtn_TeamID3(1).AutoSize = True
        rbtn_TeamID3(1).Name = "3"
        AddHandler rbtn_TeamID3(1).Click, AddressOf Handler_xrbtn_TeamID_Click      ' Subsequent Code depends on the Name choice
        pnl_TeamID(1).Controls.Add(rbtn_TeamID3(1))
        NumCtrls += 1
        rbtn_TeamID4(1) = New RadioButton                                           ' Radio Button to choose Black Hat
        rbtn_TeamID4(1).Location = New Point(130, 30)                               ' Set Position on Panel
        rbtn_TeamID4(1).AutoSize = True
        rbtn_TeamID4(1).Name = "4"
        AddHandler rbtn_TeamID4(1).Click, AddressOf Handler_xrbtn_TeamID_Click      ' Subsequent Code depends on the Name choice
        pnl_TeamID(1).Controls.Add(rbtn_TeamID4(1))
        NumCtrls += 1

        lbl_HS = New Label
        lbl_HS.Location = New Point(X1 + 400, Y1)
        lbl_HS.Font = New Drawing.Font("Arial", Z1, FontStyle.Bold Or FontStyle.Italic)
        lbl_HS.AutoSize = True
        lbl_HS.ForeColor = Color.Red
        lbl_HS.BackColor = Color.Transparent
        pnl_FormDataInfo.Controls.Add(lbl_HS)
        NumCtrls += 1
        lbl_HS.Visible = CtrlInitialVisibleState
        Dim x As Integer = X2
        Dim i As Integer

        For i = 1 To PreparedOSSLines
            ' Row i sits at the header base Y1 + Y2 + Y3 + Y4 plus (i - 1) row pitches, so row 1
            ' is at the base and row 3 is 2 * Y5 below it. Every column loop repeats this formula,
            ' so all controls of one line share one Y coordinate.
            YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5
            tbox_TeamID1(i) = New TextBox
            tbox_TeamID1(i).Location = New Point(x, YCL)
            tbox_TeamID1(i).Font = New Drawing.Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            tbox_TeamID1(i).Size = New Size(X3, tbox_TeamID1(i).Height)
            ' Both Team ID sides share one TextChanged handler, so the Name "1.i" or "2.i" is what
            ' separates the left box from the right box on the same line.
            tbox_TeamID1(i).Name = "1." + CStr(i)
            AddHandler tbox_TeamID1(i).TextChanged, AddressOf Handler_xtbox_TeamID_TextChanged
            pnl_FormDataInfo.Controls.Add(tbox_TeamID1(i))
            NumCtrls += 1                                                       ' Just to keep track of number of controls on a Form
            tbox_TeamID1(i).Visible = CtrlInitialVisibleState
        Next

        'Once through the code you reset x so that it is now X2 + X3 + X4 plus the width of the columns of races.
        'There are 5 blank columns and 1 column plus a predefined border finished near the end
        x = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + (5 * (X7 + X8) + X7 + X4)

        ' The right Team ID block starts after all race columns, then five column pitches
        ' (penalty, total, correction factor, grand total, best finish), then X7 for the position
        ' box and an X4 gap. With 4 races that is X2 + X3 + X4 + 9 * (X7 + X8) + X7 + X4. Adding a
        ' column on the right means changing this offset here and before the right hat colour
        ' boxes.
        For i = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5
            tbox_TeamID2(i) = New TextBox
            tbox_TeamID2(i).Location = New Point(x, YCL)
            tbox_TeamID2(i).Font = New Drawing.Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            tbox_TeamID2(i).Size = New Size(X3, tbox_TeamID2(i).Height)
            tbox_TeamID2(i).Name = "2." + CStr(i)
            AddHandler tbox_TeamID2(i).TextChanged, AddressOf Handler_xtbox_TeamID_TextChanged
            pnl_FormDataInfo.Controls.Add(tbox_TeamID2(i))
            NumCtrls += 1 ' Just to keep track of number of controls on a Form
            tbox_TeamID2(i).Visible = CtrlInitialVisibleState

        Next

        '   Add Team Hat Color N Boxes before each race

        x = X2
        ' The hat colour number and hat colour boxes split the X3 wide Team ID cell into a left
        ' and a right half at the same position as tbox_TeamID1. Both sets therefore overlap on
        ' screen.
        For i = 1 To PreparedOSSLines     ' Note that -1 is -right- because the tbox_TeamID1 are given
            YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5   ' Backwards positions to integrate with 1. + i
            tbox_TeamHCN1(i) = New TextBox
            tbox_TeamHCN1(i).Location = New Point(x, YCL)
            tbox_TeamHCN1(i).Font = New Drawing.Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            ' In Visual Basic, / always returns a Double, so X3 / 2 reaches Size through an
            ' implicit narrowing conversion. This compiles only with Option Strict Off.
            tbox_TeamHCN1(i).Size = New Size(X3 / 2, tbox_TeamID1(i).Height)
            ' Name holds only the line number, and the same value is used in all four hat colour
            ' sets, so Name alone does not say which set a box belongs to.
            tbox_TeamHCN1(i).Name = CStr(i)
            AddHandler tbox_TeamHCN1(i).Click, AddressOf Handler_OSSHatColor_Click
            AddHandler tbox_TeamHCN1(i).MouseHover, AddressOf Handler_HatColorCursor
            pnl_FormDataInfo.Controls.Add(tbox_TeamHCN1(i))
            NumCtrls += 1 ' Just to keep track of number of controls on a Form
            tbox_TeamHCN1(i).Visible = CtrlInitialVisibleState
        Next

        ' CInt rounds halves to the even number, so a Team ID box 75 wide gives an offset of 38
        ' and one 73 wide gives 36.
        x = x + CInt(tbox_TeamID1(1).Width / 2)

        For i = 1 To PreparedOSSLines     ' Note that -1 is -right- because the tbox_TeamID1 are given
            YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5   ' Backwards positions to integrate with 1. + i
            tbox_TeamHCo1(i) = New TextBox
            tbox_TeamHCo1(i).Location = New Point(x, YCL)
            tbox_TeamHCo1(i).Font = New Drawing.Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            tbox_TeamHCo1(i).Size = New Size(X3 / 2, tbox_TeamID1(i).Height)
            tbox_TeamHCo1(i).Name = CStr(i)
            AddHandler tbox_TeamHCo1(i).Click, AddressOf Handler_OSSHatColor_Click
            AddHandler tbox_TeamHCo1(i).MouseHover, AddressOf Handler_HatColorCursor
            pnl_FormDataInfo.Controls.Add(tbox_TeamHCo1(i))
            NumCtrls += 1 ' Just to keep track of number of controls on a Form
            tbox_TeamHCo1(i).Visible = CtrlInitialVisibleState
        Next

        '   Add Team ID Hat Color N Boxes before Race 'X'

        x = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + (5 * (X7 + X8) + X7 + X4)

        ' On the right side the order is mirrored: the hat colour box takes the left half and the
        ' hat colour number box the right half.
        For i = 1 To PreparedOSSLines     ' Note that -1 is -right- because the tbox_TeamID1 are given
            YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5   ' Backwards positions to integrate with 1. + i
            tbox_TeamHCo2(i) = New TextBox
            tbox_TeamHCo2(i).Location = New Point(x, YCL)
            tbox_TeamHCo2(i).Font = New Drawing.Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            tbox_TeamHCo2(i).Size = New Size(X3 / 2, tbox_TeamID1(i).Height)
            tbox_TeamHCo2(i).Name = CStr(i)
            AddHandler tbox_TeamHCo2(i).MouseHover, AddressOf Handler_HatColorCursor
            AddHandler tbox_TeamHCo2(i).Click, AddressOf Handler_OSSHatColor_Click
            pnl_FormDataInfo.Controls.Add(tbox_TeamHCo2(i))
            NumCtrls += 1 ' Just to keep track of number of controls on a Form
            tbox_TeamHCo2(i).Visible = CtrlInitialVisibleState
        Next

        '   Add Team ID Hat Color N Boxes
        x = x + CInt(tbox_TeamID2(1).Width / 2)
        For i = 1 To PreparedOSSLines     ' Note that -1 is -right- because the tbox_TeamID1 are given
            YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5   ' Backwards positions to integrate with 1. + i
            tbox_TeamHCN2(i) = New TextBox
            tbox_TeamHCN2(i).Location = New Point(x, YCL)
            tbox_TeamHCN2(i).Font = New Drawing.Font("Arial", Z3, FontStyle.Bold Or FontStyle.Italic)
            tbox_TeamHCN2(i).Size = New Size(X3 / 2, tbox_TeamID2(i).Height)
            tbox_TeamHCN2(i).Name = CStr(i)
            AddHandler tbox_TeamHCN2(i).MouseHover, AddressOf Handler_HatColorCursor
            AddHandler tbox_TeamHCN2(i).Click, AddressOf Handler_OSSHatColor_Click
            pnl_FormDataInfo.Controls.Add(tbox_TeamHCN2(i))
            NumCtrls += 1 ' Just to keep track of number of controls on a Form
            tbox_TeamHCN2(i).Visible = CtrlInitialVisibleState
        Next

#End Region


        Dim x0 As Integer = X5
        Dim k As Integer


#Region "                   Add race result entry text boxes."

        '   Add race result entry textboxes.
        For k = 1 To PreparedOSSRaces                 ' For each of the X races
            ' Race k starts at X2 + X3 + X4 plus (k - 1) pitches of X7 + X8. Race 1 sits right
            ' after the left Team ID block, and race 3 begins 2 * (X7 + X8) further right.
            ' tbox_TRRE and btn_CloseRace use the same formula.
            x = X2 + X3 + X4 + k * (X7 + X8) - X7 - X8
            For i = 1 To PreparedOSSLines
                YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5   ' Backwards positions to integrate with 1. + i
                tbox_RRE(k, i) = New NumbersOnlyTextBox             ' Create a new textbox
                tbox_RRE(k, i).Location = New Point(x, YCL)         ' Set Position on Panel
                tbox_RRE(k, i).Size = New Size(x0, 15)              ' Set size of text box,(width, height)
                tbox_RRE(k, i).Name = CStr(k) + "." + CStr(i)       ' Used to determine Index location on form
                tbox_RRE(k, i).BackColor = ColorInputBoxStart       ' Default => "Color.White" set in Mod1_Declarations.vb
                tbox_RRE(k, i).ReadOnly = True                      ' Entry is only via picture box
                tbox_RRE(k, i).TabStop = False                      ' Don't include in tab order
                tbox_RRE(k, i).TextAlign = HorizontalAlignment.Center
                AddHandler tbox_RRE(k, i).TextChanged, AddressOf Handler_RaceInputChanged
                AddHandler tbox_RRE(k, i).GotFocus, AddressOf Handler_tbox_RRE_GotFocus
                AddHandler tbox_RRE(k, i).LostFocus, AddressOf Handler_tbox_RRE_LostFocus
                pnl_FormDataInfo.Controls.Add(tbox_RRE(k, i))       ' Add textbox to OSS panel
                NumCtrls += 1                                       ' Just to keep track of number of controls on a Form
                tbox_RRE(k, i).Visible = CtrlInitialVisibleState    ' Start at initial state
            Next
        Next

#End Region

#Region "                     Add race result sum Boxes."

        '   Add race X Result Sum text boxes.
        For k = 1 To PreparedOSSRaces
            ' The sum box lies inside the same race column, X5 + X6 to the right of the X5 wide
            ' entry box, so it ends 2 * X5 + X6 from the column start. It stays clear of the next
            ' race only while X7 + X8 is larger than that.
            x = X2 + X3 + X4 + X5 + X6 + k * (X7 + X8) - X7 - X8
            For i = 1 To PreparedOSSLines
                YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5   ' Backwards positions to integrate with 1. + i
                tbox_RRS(k, i) = New TextBox            ' Create a new textbox
                tbox_RRS(k, i).Location = New Point(x, YCL)
                tbox_RRS(k, i).Size = New Size(X5, 15)
                tbox_RRS(k, i).BackColor = ColorSumBoxStart
                tbox_RRS(k, i).ReadOnly = True
                tbox_RRS(k, i).TabStop = False          ' Don't include in tab order
                tbox_RRS(k, i).TextAlign = HorizontalAlignment.Center
                pnl_FormDataInfo.Controls.Add(tbox_RRS(k, i))   ' Add race result Sum textbox to OSS panel
                NumCtrls += 1                           ' Just to keep track of number of controls on a Form
                tbox_RRS(k, i).Visible = CtrlInitialVisibleState                ' Start at initial state
            Next
        Next

#End Region

#Region "          Add total points results text boxes Including Try results."

        '   Add Total Result Entry Boxes.
        x0 = X5
        For k = PreparedOSSRaces To PreparedOSSRaces  ' Only in the last race column
            x = X2 + X3 + X4 + k * (X7 + X8) - X7 - X8
            For i = 1 To PreparedOSSLines
                YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5   ' Backwards positions to integrate with 1. + i
                tbox_TRRE(i) = New NumbersOnlyTextBox   ' Create a new textbox
                tbox_TRRE(i).Location = New Point(x, YCL)
                tbox_TRRE(i).Size = New Size(X7, 15)
                tbox_TRRE(i).Name = CStr(i)
                tbox_TRRE(i).BackColor = ColorInputBoxStart
                tbox_TRRE(i).ReadOnly = True            ' Entry is by way of a picturebox
                tbox_TRRE(i).TabStop = False            ' Don't include in tab order
                tbox_TRRE(i).TextAlign = HorizontalAlignment.Center
                AddHandler tbox_TRRE(i).TextChanged, AddressOf Handler_TotalRaceInputChanged
                AddHandler tbox_TRRE(i).GotFocus, AddressOf Handler_tbox_TRRE_GotFocus
                AddHandler tbox_TRRE(i).LostFocus, AddressOf Handler_tbox_TRRE_LostFocus
                pnl_FormDataInfo.Controls.Add(tbox_TRRE(i))     ' Add race result header textbox to OSS panel
                NumCtrls += 1                           ' Just to keep track of number of controls on a Form
                tbox_TRRE(i).Visible = CtrlInitialVisibleState   ' Start at initial state
            Next
        Next

#End Region

#Region "             Add Penalty Points Result Entry Boxes."

        '   Add Penalty Points Result Entry Boxes.
        x = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8)
        ' Penalty, total, correction factor and grand total take offsets 0 to 3 after the last
        ' race, each X7 wide, at X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + n * (X7 + X8).
        For i = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5   ' Backwards positions to integrate with 1. + i
            tbox_PP(i) = New NumbersOnlyTextBox     ' Create a new textbox
            tbox_PP(i).Location = New Point(x, YCL)
            tbox_PP(i).Size = New Size(X7, 15)
            tbox_PP(i).Name = CStr(i)
            tbox_PP(i).ReadOnly = True              ' Entry is by way of a picturebox
            tbox_PP(i).TabStop = False              ' Don't include in tab order
            tbox_PP(i).TextAlign = HorizontalAlignment.Center
            AddHandler tbox_PP(i).TextChanged, AddressOf Handler_PP_Changed
            AddHandler tbox_PP(i).GotFocus, AddressOf Handler_tbox_PP_GotFocus
            AddHandler tbox_PP(i).LostFocus, AddressOf Handler_tbox_PP_LostFocus
            pnl_FormDataInfo.Controls.Add(tbox_PP(i))     ' Add race result header textbox to OSS panel
            NumCtrls += 1 ' Just to keep track of number of controls on a Form
            tbox_PP(i).Visible = CtrlInitialVisibleState    ' Start at initial state
        Next

#End Region

#Region "                 Add total points results text boxes including penalties."

        '   Add Total Result Boxes.
        x = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + 1 * (X7 + X8)
        For i = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5   ' Backwards positions to integrate with 1. + i
            tbox_Totals(i) = New TextBox              ' Create a new textbox
            tbox_Totals(i).Location = New Point(x, YCL)
            tbox_Totals(i).Size = New Size(X7, 15)
            tbox_Totals(i).ReadOnly = True          ' Entry is by way of a picturebox
            tbox_Totals(i).TabStop = False          ' Don't include in tab order
            tbox_Totals(i).TextAlign = HorizontalAlignment.Center
            pnl_FormDataInfo.Controls.Add(tbox_Totals(i))     ' Add race result header textbox to OSS panel
            NumCtrls += 1                           ' Just to keep track of number of controls on a Form
            tbox_Totals(i).Visible = CtrlInitialVisibleState        ' Start at initial state
        Next

        '   Add Correction Factors.
        x = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + 2 * (X7 + X8)
        For i = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5   ' Backwards positions to integrate with 1. + i
            tbox_CF(i) = New TextBox   ' Create a new textbox
            tbox_CF(i).Location = New Point(x, YCL)
            tbox_CF(i).Size = New Size(X7, 15)
            tbox_CF(i).Name = CStr(i)
            tbox_CF(i).ReadOnly = True              ' Entry is by way of a picturebox
            tbox_CF(i).TabStop = False              ' Don't include in tab order
            tbox_CF(i).TextAlign = HorizontalAlignment.Center
            pnl_FormDataInfo.Controls.Add(tbox_CF(i))     ' Add race result header textbox to OSS panel
            NumCtrls += 1                           ' Just to keep track of number of controls on a Form
            tbox_CF(i).Visible = CtrlInitialVisibleState        ' Start at initial state
        Next

        '   Add Grand totals.
        x = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + 3 * (X7 + X8)
        For i = 1 To PreparedOSSLines
            YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5   ' Backwards positions to integrate with 1. + i
            tbox_GT(i) = New TextBox              ' Create a new textbox
            tbox_GT(i).Location = New Point(x, YCL)
            tbox_GT(i).Size = New Size(X7, 15)
            tbox_GT(i).Name = CStr(i)
            tbox_GT(i).ReadOnly = True              ' Entry is by way of a picturebox
            tbox_GT(i).TabStop = False              ' Don't include in tab order
            tbox_GT(i).Text = ""                    ' Initially Don't display any grand total.
            tbox_GT(i).TextAlign = HorizontalAlignment.Center
            pnl_FormDataInfo.Controls.Add(tbox_GT(i))     ' Add race result header textbox to OSS panel
            NumCtrls += 1                           ' Just to keep track of number of controls on a Form
            tbox_GT(i).Visible = CtrlInitialVisibleState        ' Start at initial state
        Next

#End Region

#Region "                  Add the Top Team Best Finish Combo Box. A listbox"

        ' The best finish column is split into a combo of 0.6 * X7, a gap of 0.1 * X7 and a label
        ' of 0.3 * X7. With X7 = 50 that gives 30, 5 and 15 pixels. Changing col1Width resizes the
        ' combo and the label together, while the gap stays at 0.1 * X7.
        Dim col1Width As Double = 0.6                               ' We use 0.6 as the relative width of theTBeF Combo
        Dim w1 As Double = col1Width * X7                           ' Width of the TBeF Combo
        Dim w1r As Double = (1 - col1Width - 0.1) * X7              ' 1=Col1Width - 0.1=Gap between elements
        ' Best finish is at offset 4 pitches after the last race, between grand totals and
        ' positions.
        Dim xcbTBeFstart As Integer = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + 4 * (X7 + X8)
        Dim ycbTBeF As Integer
        For i = 1 To PreparedOSSLines ' Add a combobox to indicate the Team Best Finish TBeF.
            ycbTBeF = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5  ' Backwards positions to integrate with 1. + i
            cbox_TBeF(i) = New ComboBox                 ' Create a new combobox
            cbox_TBeF(i).Location = New Point(xcbTBeFstart, ycbTBeF) ' Position 
            ' Size takes Integers, so the Double w1 is narrowed implicitly here, as w1r is for the
            ' labels below.
            cbox_TBeF(i).Size = New Size(w1, 14)        ' Size
            cbox_TBeF(i).TabStop = False                ' Switch off cursor entry from the TabOrder
            cbox_TBeF(i).Name = CStr(i)
            ' The combos are created disabled but already carry their SelectedIndexChanged and
            ' focus handlers.
            cbox_TBeF(i).Enabled = False                ' Cant User switched off at the top
            AddHandler cbox_TBeF(i).SelectedIndexChanged, AddressOf Handler_cbox_TBeF_SelectedIndexChanged
            AddHandler cbox_TBeF(i).Enter, AddressOf Handler_cbox_TBF_GotFocus
            AddHandler cbox_TBeF(i).Leave, AddressOf Handler_cbox_TBF_LostFocus
            pnl_FormDataInfo.Controls.Add(cbox_TBeF(i))              ' Add the TBeF Column W1 combo in front of each line
            NumCtrls += 1               ' Just to keep track of number of controls on a Form
            cbox_TBeF(i).Visible = CtrlInitialVisibleState       ' Start at initial state
        Next

        ' lbl_TBeF(0) is created only when tpAutoTest is True, and it gets no Location. Otherwise
        ' slot 0 stays Nothing, so any use of it meets Nothing.
        If tpAutoTest = True Then
            'Add a label box to gather the titles of the visible rows above the input boxes in the Test selection Table
            lbl_TBeF(0) = New Label                        ' Race Start and Finish Labels
            lbl_TBeF(0).Size = New Size(w1, 17)
            lbl_TBeF(0).Text = "TBeF X Marker"              ' To be deprecated
            pnl_FormDataInfo.Controls.Add(lbl_TBeF(0))     ' Add Label to Panel
            NumCtrls += 1 ' Just to keep track of number of controls on a Form
            lbl_TBeF(0).Visible = CtrlInitialVisibleState  ' Start at initial state
        End If

        '   Add a column of label boxes for information on the tests.
        xcbTBeFstart = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + 4 * (X7 + X8) + w1 + 0.1 * X7
        ' The label x continues from the combo: column start plus w1 plus the 0.1 * X7 gap. The
        ' Double sum is rounded when it is stored in the Integer xcbTBeFstart.
        For i = 1 To PreparedOSSLines ' Add a label next to each Team Best Finish TBeF combobox.
            ycbTBeF = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5   ' Backwards positions to integrate with 1. + i
            lbl_TBeF(i) = New Label                     ' Race Start and Finish Labels
            lbl_TBeF(i).Location = New Point(xcbTBeFstart, ycbTBeF) ' Position
            lbl_TBeF(i).Size = New Size(w1r, 17)
            lbl_TBeF(i).AutoSize = False                'Set so that we can set the label width from previous code
            lbl_TBeF(i).TabStop = False
            lbl_TBeF(i).Enabled = True
            pnl_FormDataInfo.Controls.Add(lbl_TBeF(i))   ' Add Label to Panel
            NumCtrls += 1   ' Just to keep track of number of controls on a Form
            lbl_TBeF(i).Visible = CtrlInitialVisibleState      ' Start at initial state
        Next

#End Region

#Region "                                Add Top Position boxes."

        ' Position is at offset 5, the last column before the right Team ID block.
        x = X2 + X3 + X4 + PreparedOSSRaces * (X7 + X8) + 5 * (X7 + X8)
        For i = 1 To PreparedOSSLines                    ' Add position boxes
            YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5                   '  for each line
            tbox_Pos(i) = New TextBox                               ' Create a new textbox
            tbox_Pos(i).Location = New Point(x, YCL)                '  and locate, size and name.
            tbox_Pos(i).Size = New Size(X7, 15)
            tbox_Pos(i).ReadOnly = True              ' Entry is by way of a picturebox
            tbox_Pos(i).TabStop = False              ' Don't include in tab order
            tbox_Pos(i).TextAlign = HorizontalAlignment.Center
            pnl_FormDataInfo.Controls.Add(tbox_Pos(i))              ' Add Pos12 column wide text boxes in front of each line
            NumCtrls += 1                                           ' Just to keep track of number of controls on a Form
            tbox_Pos(i).Visible = CtrlInitialVisibleState           ' Start at initial state
        Next

        '   Add Race Close buttons in the Team data section
        '   The buttons appear when data has been filled in all lines of a race.
        YCL = Y1 + Y2 + Y3 + Y4 + i * Y5 - Y5
        ' The YCL set just above uses i after the previous For loop has ended, and Visual Basic
        ' leaves i at PreparedOSSLines + 1 there. The close buttons therefore sit one row pitch
        ' below the last team line, and the View Results buttons reuse the same YCL.
        For k = 1 To PreparedOSSRaces
            x = X2 + X3 + X4 + k * (X7 + X8) - X7 - X8
            btn_CloseRace(k) = New Button
            btn_CloseRace(k).Name = CStr(k)           ' Used to find the control index
            btn_CloseRace(k).Location = New Point(x, YCL)
            btn_CloseRace(k).Text = CloseRaceButtonText()
            btn_CloseRace(k).Size = New Size(X7, 10)
            btn_CloseRace(k).AutoSize = True
            btn_CloseRace(k).TextAlign = ContentAlignment.TopCenter       ' Don't want to have aligned to the left or right
            ' Close race buttons are created disabled, and the shared click handler reads their
            ' Name to find the race number k.
            btn_CloseRace(k).Enabled = False
            btn_CloseRace(k).BackColor = CloseRaceButtonBackColor
            btn_CloseRace(k).ForeColor = CloseRaceButtonForeColor
            AddHandler btn_CloseRace(k).Click, AddressOf Handler_btn_CloseRace_Click
            pnl_FormDataInfo.Controls.Add(btn_CloseRace(k))
            NumCtrls += 1                           ' Just to keep track of number of controls on a Form
            btn_CloseRace(k).Visible = CtrlInitialVisibleState
        Next


        '   Add the Close Totals button in the Team data section
        '   The button appears when data has been filled in all lines of a race.
        btn_CloseTotals = New Button      ' Create a new button
        btn_CloseTotals.Text = CloseAllRacesButtonText()                ' Text displayed on the button
        ' x still holds the left edge of the last race column from the loop above, so this
        ' button's position follows PreparedOSSRaces.
        btn_CloseTotals.Location = New Point(x, YCL)
        btn_CloseTotals.Size = New Size(X7, 10)
        btn_CloseTotals.AutoSize = True
        btn_CloseTotals.TextAlign = ContentAlignment.TopCenter       ' Forces the text up
        btn_CloseTotals.Enabled = False
        AddHandler btn_CloseTotals.Click, AddressOf Handler_btn_CloseTotals_Click
        pnl_FormDataInfo.Controls.Add(btn_CloseTotals)
        NumCtrls += 1                           ' Just to keep track of number of controls on a Form
        btn_CloseTotals.Visible = CtrlInitialVisibleState

#End Region

#Region "View / Edit Result Task Buttons."

        '   Add "View Results" Task Button
        xbtn_ViewResults(1) = New Button
        xbtn_ViewResults(1).AutoSize = True
        xbtn_ViewResults(1).Text = txtF05T320   ' "View Results"
        ' Index 1 buttons sit on the left half and index 2 on the right half: View Results at x 30
        ' and 550, the test buttons at 100/600 and 180/680. The test buttons use a fixed Y of 400
        ' instead of YCL.
        xbtn_ViewResults(1).Location = New Point(30, YCL)
        AddHandler xbtn_ViewResults(1).Click, AddressOf Handler_btn_ViewResults_Click
        pnl_FormDataInfo.Controls.Add(xbtn_ViewResults(1))
        NumCtrls += 1
        xbtn_ViewResults(1).Visible = CtrlInitialVisibleState

        xbtn_ViewResults(2) = New Button
        xbtn_ViewResults(2).AutoSize = True
        xbtn_ViewResults(2).Text = txtF05T320   '  "View Results"
        xbtn_ViewResults(2).Location = New Point(550, YCL)
        AddHandler xbtn_ViewResults(2).Click, AddressOf Handler_btn_ViewResults_Click
        pnl_FormDataInfo.Controls.Add(xbtn_ViewResults(2))
        NumCtrls += 1
        xbtn_ViewResults(2).Visible = CtrlInitialVisibleState

#End Region

#Region "Test Buttons to fill race and heat and add heat to session"

        '   Add the test task button for filling in one race only.
        xbtn_TestFill1Race(1) = New Button
        xbtn_TestFill1Race(1).AutoSize = True
        xbtn_TestFill1Race(1).Text = txtF05T335  '"Fill Race"
        xbtn_TestFill1Race(1).Location = New Point(100, 400)
        AddHandler xbtn_TestFill1Race(1).Click, AddressOf Handler_btn_TestFill1Race_Click
        pnl_FormDataInfo.Controls.Add(xbtn_TestFill1Race(1))
        NumCtrls += 1
        xbtn_TestFill1Race(1).Visible = CtrlInitialVisibleState

        xbtn_TestFill1Race(2) = New Button
        xbtn_TestFill1Race(2).AutoSize = True
        xbtn_TestFill1Race(2).Text = txtF05T335  '   "Fill Race"
        xbtn_TestFill1Race(2).Location = New Point(600, 400)
        AddHandler xbtn_TestFill1Race(2).Click, AddressOf Handler_btn_TestFill1Race_Click
        pnl_FormDataInfo.Controls.Add(xbtn_TestFill1Race(2))
        NumCtrls += 1
        xbtn_TestFill1Race(2).Visible = CtrlInitialVisibleState

        '   Add the test task button for filling in ALL infomation, all Races
        xbtn_TestFillAllRaces(1) = New Button
        xbtn_TestFillAllRaces(1).AutoSize = True
        xbtn_TestFillAllRaces(1).Text = txtF05T336  '    "Fill Heat"
        xbtn_TestFillAllRaces(1).Location = New Point(180, 400)
        AddHandler xbtn_TestFillAllRaces(1).Click, AddressOf Handler_btn_TestFillAllRaces_Click
        pnl_FormDataInfo.Controls.Add(xbtn_TestFillAllRaces(1))
        NumCtrls += 1
        xbtn_TestFillAllRaces(1).Visible = CtrlInitialVisibleState

        xbtn_TestFillAllRaces(2) = New Button
        xbtn_TestFillAllRaces(2).AutoSize = True
        xbtn_TestFillAllRaces(2).Text = txtF05T336 '    "Fill Heat"
        xbtn_TestFillAllRaces(2).Location = New Point(680, 400)
        AddHandler xbtn_TestFillAllRaces(2).Click, AddressOf Handler_btn_TestFillAllRaces_Click
        pnl_FormDataInfo.Controls.Add(xbtn_TestFillAllRaces(2))
        NumCtrls += 1
        xbtn_TestFillAllRaces(2).Visible = CtrlInitialVisibleState

        '   Add "Close Heat" Task Button
        xbtn_TestCloseHeat(1) = New Button
        xbtn_TestCloseHeat(1).AutoSize = True
        xbtn_TestCloseHeat(1).Text = txtF05T200   ' "Close Heat"
        ' The Close Heat buttons take exactly the positions of the Fill Heat buttons, so only
        ' their Visible states keep one pair from covering the other.
        xbtn_TestCloseHeat(1).Location = New Point(180, 400)
        AddHandler xbtn_TestCloseHeat(1).Click, AddressOf Handler_btn_TestCloseHeat_Click
        pnl_FormDataInfo.Controls.Add(xbtn_TestCloseHeat(1))
        NumCtrls += 1
        xbtn_TestCloseHeat(1).Visible = CtrlInitialVisibleState

        xbtn_TestCloseHeat(2) = New Button
        xbtn_TestCloseHeat(2).AutoSize = True
        xbtn_TestCloseHeat(2).Text = txtF05T200   ' "Close Heat"
        xbtn_TestCloseHeat(2).Location = New Point(680, 400)
        AddHandler xbtn_TestCloseHeat(2).Click, AddressOf Handler_btn_TestCloseHeat_Click
        pnl_FormDataInfo.Controls.Add(xbtn_TestCloseHeat(2))
        NumCtrls += 1
        xbtn_TestCloseHeat(2).Visible = CtrlInitialVisibleState


#End Region

        '   Return to the previous Font setting
        Dim F8 As Integer = 20
        Dim CC As Integer = 0
        Dim EC As Integer = 0
        Dim F30 As Integer = 20
        Dim E40 As Integer = 20

        ' The value equals the span from the start of a race entry box to the end of its sum box
        ' (X5 + X6 + X5), plus X8.
        pnl_PaintInc = X5 + X6 + X5 + X8    ' Total No of Repaints to be done by the Paint progress bar

    End Sub

#End Region

End Class
