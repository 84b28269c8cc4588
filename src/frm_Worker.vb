Imports GemBox.Spreadsheet

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields wire their Handles event procedures when the field is assigned, so
    ''' reassigning a control moves its handlers to the new instance.
    ''' </summary>
    Friend WithEvents cbox_NumLinesSes As System.Windows.Forms.ComboBox
    Friend WithEvents rbtn_DoubleSes As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_NumLinesSes As System.Windows.Forms.Label
    Friend WithEvents rbtn_NormalSes As System.Windows.Forms.RadioButton
    Friend WithEvents cbox_2ndPopulateFin As System.Windows.Forms.ComboBox
    Friend WithEvents btn_PrintFin As System.Windows.Forms.Button
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents cbox_1stPopulateSes As System.Windows.Forms.ComboBox
    Friend WithEvents cbox_1stPopulateFin As System.Windows.Forms.ComboBox
    Friend WithEvents tbox_Info As System.Windows.Forms.TextBox
    Friend WithEvents btn_PrintSes As System.Windows.Forms.Button
    Friend WithEvents cbox_2ndPopulateSes As System.Windows.Forms.ComboBox
    Friend WithEvents cbox_2ndPopulateSF As System.Windows.Forms.ComboBox
    Friend WithEvents cbox_1stPopulateSF As System.Windows.Forms.ComboBox
    Friend WithEvents btn_PrintSF As System.Windows.Forms.Button
    Friend WithEvents pnl_FormHeader As System.Windows.Forms.Panel
    Friend WithEvents btn_Ctrl As System.Windows.Forms.Button
    Friend WithEvents lbl_CompPlaceDate As System.Windows.Forms.Label
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents pnl_FormCtrl As System.Windows.Forms.Panel
    Friend WithEvents pnl_FormData As System.Windows.Forms.Panel
    Friend WithEvents ttip_CtrlButton As System.Windows.Forms.ToolTip
    Friend WithEvents btn_DeleteSF As System.Windows.Forms.Button
    Friend WithEvents btn_DeleteFin As System.Windows.Forms.Button
    Friend WithEvents btn_DeleteSes As System.Windows.Forms.Button
    Friend WithEvents btn_ResetSes As System.Windows.Forms.Button
    Friend WithEvents btn_ResetSF As System.Windows.Forms.Button
    Friend WithEvents btn_ResetFin As System.Windows.Forms.Button
    Friend WithEvents lbl_SemiFinals As System.Windows.Forms.Label
    Friend WithEvents lbl_Sessions As System.Windows.Forms.Label
    Friend WithEvents lbl_Finals As System.Windows.Forms.Label
    Friend WithEvents lbl_NumLinesFin As System.Windows.Forms.Label
    Friend WithEvents cbox_NumLinesFin As System.Windows.Forms.ComboBox
    Friend WithEvents rbtn_DoubleFin As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NormalFin As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_NumLinesSF As System.Windows.Forms.Label
    Friend WithEvents cbox_NumLinesSF As System.Windows.Forms.ComboBox
    Friend WithEvents rbtn_DoubleSF As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_NormalSF As System.Windows.Forms.RadioButton
    Friend WithEvents pnl_SemiFinals As System.Windows.Forms.Panel
    Friend WithEvents pnl_Finals As System.Windows.Forms.Panel
    Friend WithEvents pnl_Sessions As System.Windows.Forms.Panel
    Friend WithEvents tbox_Heading2 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Heading1 As System.Windows.Forms.TextBox
    Friend WithEvents tbox_Heading3 As System.Windows.Forms.TextBox

    Dim FormNum As Integer      'Holds the form number referencing the module level array that holds data
    Dim FormType As String      'Holds the type of form: "Prelims", "Finals" or "SemiFinals"

    ''' <summary>
    ''' Starts False, so the activated-event logic treats the first activation as not yet loaded.
    ''' </summary>
    Dim FirstTime As Boolean = False       'TRUE if the object is loaded. Used during activated event
    Dim TypeMsg As Boolean = False         'used in validating data entered in text boxes

    '---These arrays and variables hold information for the "Prelims" form
    Dim wwNumHeats() As Integer             'Holds number of heats for each session
    Dim wwNumUsedTextBoxLines(,) As Integer 'Holds the number of text box lines used for each session + heat
    ''' <summary>
    ''' Starts at 0 so nothing counts as created until text boxes are built for the current form.
    ''' </summary>
    Dim wwNumCreatedTextBoxLines As Integer = 0 'Holds the number of text box lines created for current form
    Dim wwMaxNumOssLines As Integer                    'worker (ww...) variables change when number of boats change
    '
    '----These variable have form level scope, but don't change for each form
    Dim MaxNumHeats As Integer '               'Maximum number of heats in any of the classes on this form
    Dim MaxNumLines As Integer     '           'Maximum number of lines for any single heat on entire form
    '
    Dim MaxNumLinesSes As Integer       'Maximum number of lines for any single heat in a session
    Dim MaxNumLinesSF As Integer        'Maximum number of lines for any single heat in a semi-finals
    Dim MaxNumLinesFin As Integer       'Maximum number of lines for any single heat in a final

    ''' <summary>
    ''' These fonts belong to this form instance and are shared by every label built from them.
    ''' </summary>
    Dim FontSessionLabel As New Font("Arial", 25.0!, FontStyle.Bold Or FontStyle.Italic) 'begin----used to create labels & textboxes
    Dim FontHeatLabel As New Font("Arial", 20.0!, FontStyle.Bold Or FontStyle.Italic)
    ''' <summary>
    ''' Sizes are in pixels, and every team text box uses the same width and height.
    ''' </summary>
    Dim TextBoxWidth As Integer = 200
    Dim TextBoxHeight As Integer = 30                                              'end------used to create labels & textboxes

    ''' <summary>
    ''' Starts False, so a text box change counts as a normal single-number add unless set
    ''' otherwise.
    ''' </summary>
    Dim BulkAdd As Boolean = False      'BulkAdd is used to indicate whether a textBox entry is 
    Dim DisableReset As Boolean = False '...format #: "number", (normal add text box) 
    '...or "|session| |heat|:| |number sequence|," (bulk add).
    '...If BulkAdd then textBox changed event can't reset labels
    '...Better put, to reset labels after a TextChanged event, then call ResetLabelsAdd sub

    'Array of labels for the Sessions, Heat and District Finals area of the Form
    Dim lbl_Session() As Label
    ''' <summary>
    ''' Two dimensions, one label per heat in each area, next to the one-dimensional lbl_Session
    ''' array.
    ''' </summary>
    Dim lbl_Heat(,) As Label

    ' textbox array of for session area - array size at height is #sessions, width = max # of boat, depth = max # heats
    Dim tbox_Team(,,) As TextBox

    Dim FinalLetter() As String
    Dim FinalLetterR() As String
    ''' <summary>
    ''' VB sizes by upper bound, so this holds 31 entries, indexes 0 to 30.
    ''' </summary>
    Dim HeatDescriptionArray(30) As String

    ''' <summary>
    ''' The WithEvents controls stay Nothing until InitializeComponent assigns them, so no control
    ''' is used before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws, so the
        ' window handle is still released.
        Try
            ' When disposing is False the call comes from the finalizer, and managed components
            ' must not be touched there.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
