' Holds the state for a form that changes team and player data on the online scoresheets and
' adjusts how many team and player panels are shown. Most fields hold controls built at run time
' for a heat panel and a session and heat button bar. Other fields hold the offsets, sizes and
' fonts used to place those controls, message lines, and per-session and per-heat flags. Several
' fields copy counts from ChOss and Comp once, when the form is constructed.
Imports System.Math
Imports BralaRa.ErrorLogger

Partial Public Class frm_ChOss1
    'Change the Online Scoresheets V2
    'Comprises changes to the Team and Player data and adjustments to the quantity of team and player panels displayed
    'Other changes to data or structure of the sheets are processed in frm_ChOss2
    Dim MaxUsedControlRows As Integer = ChOss.MaxUsedLines
    Dim MaxUsedHeatControls As Integer = ChOss.MaxUsedHeats
    Dim ThisFormHavePendingChanges As Boolean = False
    Dim ThisFormHaveSavedChanges As Boolean = False
    ''' <summary>
    ''' With no initializer this starts False, like the two flags above.
    ''' </summary>
    Dim ComboBoxExecute As Boolean
    Dim wrk_TBeFPos(,) As String
    Dim wrk_TBeFGroup(,) As String
    '================================
    'Heat Panel
    Private pnl_Heat As Panel
    ''' <summary>
    ''' These control arrays are declared without bounds, so each is Nothing until it is sized with
    ''' ReDim.
    ''' </summary>
    Private lbl_LineNum() As Label
    Private lbl_SessionHeading() As Label
    ''' <summary>
    ''' This array is two-dimensional, unlike the single-index control arrays around it.
    ''' </summary>
    Private lbl_HeatHeading(,) As Label
    Private pnl_TPIName() As Panel
    Private btn_DelTPI() As Button
    Private btn_MoveTPItoHeat() As Button
    Private btn_CancelMoveTPItoHeat() As Button
    Private lbl_MoveToHeatLeadText() As Label
    Private cbox_NewHeatNum() As ComboBox
    Private btn_MoveTPItoLine() As Button
    Private btn_CancelMoveTPItoLine() As Button
    Private lbl_MoveToLineLeadText() As Label
    Private cbox_NewLineNum() As ComboBox
    Private lbl_TPIName() As Label
    Dim ActiveSession As Integer
    Dim ActiveHeat As Integer
    '================================
    'Positions for setting up new heat panel
    Dim XX As Integer
    ''' <summary>
    ''' The X margins grow by 7 per level: 7 for XX, 14 for XXX and 21 for XXXX.
    ''' </summary>
    Dim MarginXX As Integer = 7
    Dim XXX As Integer
    Dim MarginXXX As Integer = 14
    Dim RaceNamePanelWidth As Integer = 800
    Dim SpaceBetweenControlsXXX As Integer = 20
    Dim StartAddDelLineButton As Integer = 300
    Dim XXXX As Integer
    Dim tmpXXXX As Integer
    Dim MarginXXXX As Integer = 21
    ''' <summary>
    ''' Widths with no initializer start at 0 and must be set before any layout reads them.
    ''' </summary>
    Dim LengthLabelLineNum As Integer
    Dim DeleteButtonWidth As Integer
    Dim MoveToHeatButtonWidth As Integer
    Dim MoveToLineButtonWidth As Integer
    Dim CancelMoveToHeatButtonWidth As Integer
    Dim CancelMoveToLineButtonWidth As Integer
    Dim MoveLeadTextWidth As Integer
    Dim ComboBoxHeatNumWidth As Integer = 30
    Dim ComboBoxLineNumWidth As Integer = 30
    Dim ComboBoxTPINameWidth As Integer = 200
    Dim SpaceBetweenControlsXXXX As Integer = 20
    Dim YY As Integer
    Dim MarginYY As Integer = 300
    Dim YYY As Integer
    Dim MarginYYY As Integer = 10
    Dim SpaceBetweenControlsYYY As Integer = 10
    Dim SpaceBetweenTpiPanels As Integer = 10
    Dim SpaceAboveSessionHeading As Integer = 30
    Dim SpaceAboveHeatHeading As Integer = 50
    Dim SpaceUnderHeatHeading As Integer = 10
    Dim YYYY As Integer
    Dim MarginYYYY As Integer = 5
    Dim FontSizeSessionHeading As Integer = 20
    Dim FontSizeHeatHeading As Integer = 14
    Dim FontSizeLineNum As Integer = 12
    Dim FontSizeTPIName As Integer = 12
    Dim FontSizeButtonText As Integer = 8
    Dim FontSizeMoveLeadText As Integer = 12
    Dim PanelBackColor As Color = Color.LightGoldenrodYellow

    Dim ButtonTextAdd As String = "Add new " & ButtonWord & " to this Heat"
    Dim ButtonTextMoveToHeat As String = "Move this " & ButtonWord & " to another Heat"
    Dim ButtonTextMoveToLine As String = "Move this " & ButtonWord & " to another Line"
    Dim ButtonTextDelete As String = "Delete this " & ButtonWord
    Dim ButtonTextCancelMoveToHeat As String = "Cancel Move to Heat"
    Dim ButtonTextCancelMoveToLine As String = "Cancel Move to Line"
    '================================
    'SHBP Creation
    Private btn_Session() As Button
    Private btn_Heat(,) As Button
    Dim SHBPMargin As Integer = 5
    Dim SHBPSesButWidth As Integer
    ''' <summary>
    ''' VB array bounds are upper indices, so this holds Comp.TotNumSessions + 1 entries. For
    ''' example, a value of 4 at construction gives indices 0 to 4.
    ''' </summary>
    Dim SHBPHeatButWidth(Comp.TotNumSessions) As Integer
    '**************
    'Declare Messages
    Dim Msg1L1 As String
    Dim Msg1L2 As String
    Dim Msg1L2a As String
    Dim Msg1L2b As String
    Dim Msg1L2c As String
    Dim Msg1L3 As String
    Dim Msg1L3a As String
    Dim Msg1L3b As String
    Dim Msg1L3c As String
    Dim Msg1L4 As String
    Dim Msg1L4a As String
    Dim Msg1L5 As String
    Dim Msg1L6 As String
    '**************
    Dim FirstNotStartedSession As Integer
    Dim SessionPopulated() As Boolean
    Dim SessionHavePoints() As Boolean
    ''' <summary>
    ''' Each form instance creates its own pair of lists.
    ''' </summary>
    Dim Errors As New ArrayList(), Warnings As New ArrayList()
    Dim ButtonWord As String
    Dim TpiUnitP As String
    Dim VScrollPos As Integer
    Dim UserResponce As DialogResult
    Dim MsgLine() As String
    ''' <summary>
    ''' A bound of 0 gives a single-element array.
    ''' </summary>
    Dim tmpDisFutureSaveMsgs(0) As Boolean
    Dim NumSessionsToDisplay As Integer
    Dim tmpReSeed As Boolean = False
    ''' <summary>
    ''' A bound of 3 gives four flags, at indices 0 to 3.
    ''' </summary>
    Dim PendingUpdatesInUnit(3) As Boolean
    Dim PendingUpdatesInFinal() As Boolean
    Dim RecalcFinal() As Boolean
    Dim EnabledButtonForeColor As Color = Color.Black
    Dim DisabledButtonForeColor As Color = Color.Gray
    Dim EnabledFunctionGroup1() As Boolean
    Dim EnabledFunctionGroup2(,) As Boolean
    Dim EnabledFunctionGroup3(,) As Boolean
    Dim EnabledFunctionGroup4() As Boolean
    Dim EnabledFunctionGroup5(,) As Boolean
    Dim EnabledFunctionGroup6(,) As Boolean
    Dim EnabledFunctionGroup7(,) As Boolean
    Dim EnabledFunctionGroup8(,) As Boolean
    Dim EnabledFunctionGroup9(,) As Boolean
    Dim EnabledFunctionGroup10(,) As Boolean
    ''' <summary>
    ''' A bound of 1 gives two strings, at indices 0 and 1.
    ''' </summary>
    Dim newSpecificText(1) As String

    ''' <summary>
    ''' InitializeComponent builds the designer controls. The field initializers above have already
    ''' run by the time it is called, so the ChOss and Comp counts are read first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
