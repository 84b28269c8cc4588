<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ChOss2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent builds only the designer controls. The bound-less arrays and the runtime
    ''' controls declared below are not created by this constructor. The sized arrays already exist
    ''' when it runs, because field initializers run first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even when disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so other managed objects
            ' must not be touched. components stays Nothing when no designer component needs it.
            If disposing AndAlso components IsNot Nothing Then
                ' The InitializeComponent shown never assigns components, so this branch is
                ' skipped. The designer controls are still disposed by the base form, because they
                ' sit in its Controls collection.
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rbtn_HeatView = New System.Windows.Forms.RadioButton()
        Me.rtbox_Info = New System.Windows.Forms.RichTextBox()
        Me.gbox_HowToView = New System.Windows.Forms.GroupBox()
        Me.rbtn_SessionView = New System.Windows.Forms.RadioButton()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.pnl_SHBP = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btn_AddRaceS = New System.Windows.Forms.Button()
        Me.btn_SwapFirstLastRacesH = New System.Windows.Forms.Button()
        Me.btn_ReverseAllRacesH = New System.Windows.Forms.Button()
        Me.lbl_Heat = New System.Windows.Forms.Label()
        Me.lbl_Session = New System.Windows.Forms.Label()
        Me.btn_AddRaceH = New System.Windows.Forms.Button()
        Me.gbox_HowToView.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbtn_HeatView
        '
        Me.rbtn_HeatView.AutoSize = True
        Me.rbtn_HeatView.Location = New System.Drawing.Point(14, 57)
        Me.rbtn_HeatView.Name = "rbtn_HeatView"
        Me.rbtn_HeatView.Size = New System.Drawing.Size(74, 17)
        Me.rbtn_HeatView.TabIndex = 1
        Me.rbtn_HeatView.TabStop = True
        Me.rbtn_HeatView.Text = "Heat View"
        Me.rbtn_HeatView.UseVisualStyleBackColor = True
        '
        'rtbox_Info
        '
        Me.rtbox_Info.Location = New System.Drawing.Point(30, 72)
        Me.rtbox_Info.Name = "rtbox_Info"
        Me.rtbox_Info.Size = New System.Drawing.Size(721, 167)
        Me.rtbox_Info.TabIndex = 58
        Me.rtbox_Info.Text = ""
        '
        'gbox_HowToView
        '
        Me.gbox_HowToView.Controls.Add(Me.rbtn_HeatView)
        Me.gbox_HowToView.Controls.Add(Me.rbtn_SessionView)
        Me.gbox_HowToView.Location = New System.Drawing.Point(163, 400)
        Me.gbox_HowToView.Name = "gbox_HowToView"
        Me.gbox_HowToView.Size = New System.Drawing.Size(118, 90)
        Me.gbox_HowToView.TabIndex = 57
        Me.gbox_HowToView.TabStop = False
        Me.gbox_HowToView.Text = "How To View"
        Me.gbox_HowToView.Visible = False
        '
        'rbtn_SessionView
        '
        Me.rbtn_SessionView.AutoSize = True
        Me.rbtn_SessionView.Location = New System.Drawing.Point(14, 25)
        Me.rbtn_SessionView.Name = "rbtn_SessionView"
        Me.rbtn_SessionView.Size = New System.Drawing.Size(88, 17)
        Me.rbtn_SessionView.TabIndex = 0
        Me.rbtn_SessionView.TabStop = True
        Me.rbtn_SessionView.Text = "Session View"
        Me.rbtn_SessionView.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 20)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(841, 31)
        Me.lbl_Heading.TabIndex = 56
        Me.lbl_Heading.Text = "Adding, Deleting or Changing Races in the Online Score Sheets"
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(777, 108)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(118, 25)
        Me.btn_Close.TabIndex = 54
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(777, 72)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(118, 25)
        Me.btn_Save.TabIndex = 53
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'pnl_SHBP
        '
        Me.pnl_SHBP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_SHBP.Location = New System.Drawing.Point(30, 254)
        Me.pnl_SHBP.Name = "pnl_SHBP"
        Me.pnl_SHBP.Size = New System.Drawing.Size(1039, 57)
        Me.pnl_SHBP.TabIndex = 67
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(951, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(118, 25)
        Me.Button1.TabIndex = 72
        Me.Button1.Text = "Info"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'btn_AddRaceS
        '
        Me.btn_AddRaceS.Location = New System.Drawing.Point(926, 72)
        Me.btn_AddRaceS.Name = "btn_AddRaceS"
        Me.btn_AddRaceS.Size = New System.Drawing.Size(92, 25)
        Me.btn_AddRaceS.TabIndex = 73
        Me.btn_AddRaceS.Text = "Add Race"
        Me.btn_AddRaceS.UseVisualStyleBackColor = True
        '
        'btn_SwapFirstLastRacesH
        '
        Me.btn_SwapFirstLastRacesH.Location = New System.Drawing.Point(926, 108)
        Me.btn_SwapFirstLastRacesH.Name = "btn_SwapFirstLastRacesH"
        Me.btn_SwapFirstLastRacesH.Size = New System.Drawing.Size(214, 25)
        Me.btn_SwapFirstLastRacesH.TabIndex = 76
        Me.btn_SwapFirstLastRacesH.Text = "Swap first and last race for this Heat"
        Me.btn_SwapFirstLastRacesH.UseVisualStyleBackColor = True
        '
        'btn_ReverseAllRacesH
        '
        Me.btn_ReverseAllRacesH.Location = New System.Drawing.Point(926, 149)
        Me.btn_ReverseAllRacesH.Name = "btn_ReverseAllRacesH"
        Me.btn_ReverseAllRacesH.Size = New System.Drawing.Size(214, 25)
        Me.btn_ReverseAllRacesH.TabIndex = 77
        Me.btn_ReverseAllRacesH.Text = "Swap All races for this Heat"
        Me.btn_ReverseAllRacesH.UseVisualStyleBackColor = True
        '
        'lbl_Heat
        '
        Me.lbl_Heat.AutoSize = True
        Me.lbl_Heat.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heat.Location = New System.Drawing.Point(773, 194)
        Me.lbl_Heat.Name = "lbl_Heat"
        Me.lbl_Heat.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Heat.TabIndex = 79
        Me.lbl_Heat.Text = "Heat"
        '
        'lbl_Session
        '
        Me.lbl_Session.AutoSize = True
        Me.lbl_Session.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Session.Location = New System.Drawing.Point(773, 154)
        Me.lbl_Session.Name = "lbl_Session"
        Me.lbl_Session.Size = New System.Drawing.Size(73, 20)
        Me.lbl_Session.TabIndex = 78
        Me.lbl_Session.Text = "Session"
        '
        'btn_AddRaceH
        '
        Me.btn_AddRaceH.Location = New System.Drawing.Point(1048, 72)
        Me.btn_AddRaceH.Name = "btn_AddRaceH"
        Me.btn_AddRaceH.Size = New System.Drawing.Size(92, 25)
        Me.btn_AddRaceH.TabIndex = 80
        Me.btn_AddRaceH.Text = "Add Race"
        Me.btn_AddRaceH.UseVisualStyleBackColor = True
        '
        'frm_ChOss2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 20)
        Me.ClientSize = New System.Drawing.Size(1175, 560)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_AddRaceH)
        Me.Controls.Add(Me.lbl_Heat)
        Me.Controls.Add(Me.lbl_Session)
        Me.Controls.Add(Me.btn_ReverseAllRacesH)
        Me.Controls.Add(Me.btn_SwapFirstLastRacesH)
        Me.Controls.Add(Me.btn_AddRaceS)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.pnl_SHBP)
        Me.Controls.Add(Me.rtbox_Info)
        Me.Controls.Add(Me.gbox_HowToView)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Save)
        Me.Name = "frm_ChOss2"
        Me.Text = "frm_ChOss2"
        Me.gbox_HowToView.ResumeLayout(False)
        Me.gbox_HowToView.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to one
    ''' of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents rbtn_HeatView As System.Windows.Forms.RadioButton
    Friend WithEvents rtbox_Info As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' Both view radio buttons are children of this group box, so they form one group: checking one
    ''' unchecks the other. The group box starts hidden, so neither button shows until it is made
    ''' visible.
    ''' </summary>
    Friend WithEvents gbox_HowToView As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_SessionView As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' AutoSize is on, so the 841 by 31 designer size is recomputed from the 20-point bold italic
    ''' heading text.
    ''' </summary>
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    ''' <summary>
    ''' ControlBox is False, so the form has no title-bar close box. btn_Close and btn_Save sit at x
    ''' 777, y 108 and y 72, to the right of rtbox_Info, which spans x 30 to 751.
    ''' </summary>
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    ''' <summary>
    ''' rtbox_Info ends at y 72 + 167 = 239, so pnl_SHBP starts 15 below it at y 254. At 1039 wide
    ''' it reaches x 1069, inside the 1175-wide client area.
    ''' </summary>
    Friend WithEvents pnl_SHBP As System.Windows.Forms.Panel
    ''' <summary>
    ''' Button1 is created hidden at the top right and shows "Info" only once code makes it visible.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' btn_AddRaceS at x 926 and btn_AddRaceH at x 1048 share row y 72 and the same "Add Race"
    ''' text, so only the name suffix tells them apart in handlers.
    ''' </summary>
    Friend WithEvents btn_AddRaceS As System.Windows.Forms.Button
    ''' <summary>
    ''' These two 214-wide buttons stack under btn_AddRaceS at y 108 and 149 and reach x 1140,
    ''' inside the client width.
    ''' </summary>
    Friend WithEvents btn_SwapFirstLastRacesH As System.Windows.Forms.Button
    Friend WithEvents btn_ReverseAllRacesH As System.Windows.Forms.Button
    ''' <summary>
    ''' lbl_Heat (y 194) and lbl_Session (y 154) use 12-point bold italic, the same value as
    ''' FontSizeRaceNum and FontSizeRaceName, and AutoSize recomputes their sizes.
    ''' </summary>
    Friend WithEvents lbl_Heat As System.Windows.Forms.Label
    Friend WithEvents lbl_Session As System.Windows.Forms.Label
    Friend WithEvents btn_AddRaceH As System.Windows.Forms.Button

    ''' <summary>
    ''' This initializer runs when the form is constructed, before InitializeComponent, so the count
    ''' is fixed for the life of this instance and does not follow later changes.
    ''' </summary>
    Dim MaxUsedControlRows As Integer = M3b.ChOss.MaxUsedRaces()

    'Part of OSS changes for single heat browsing
    Private lbl_Test As Label
    ''' <summary>
    ''' These runtime controls start as Nothing, and each must be created and added to a Controls
    ''' collection before it appears.
    ''' </summary>
    Private btn_Test As Button
    Private cbox_Test As ComboBox
    Private pnl_Session As Panel
    Private pnl_Heat As Panel
    ''' <summary>
    ''' Arrays declared without bounds stay Nothing until they are assigned, and indexing one before
    ''' that throws a NullReferenceException.
    ''' </summary>
    Private lbl_SessionHeading() As Label
    ''' <summary>
    ''' ReDim Preserve can change only the last dimension of a two-index array; changing the other
    ''' dimension needs a plain ReDim, which clears the contents.
    ''' </summary>
    Private lbl_HeatHeading(,) As Label
    Private lbl_SessionViewDisabledText() As Label
    ''' <summary>
    ''' Each of the eleven ...S control arrays in this list has an ...H array of the same type and
    ''' base name.
    ''' </summary>
    Private pnl_RaceS() As Panel
    Private lbl_RaceNumS() As Label
    Private btn_DelRaceS() As Button
    Private btn_ChangeRaceS() As Button
    Private btn_CancelChangeS() As Button
    Private lbl_RaceNameS() As Label
    Private cbox_NewRaceNameS() As ComboBox
    Private btn_MoveRaceToPosS() As Button
    Private btn_CancelMoveRaceToPosS() As Button
    Private lbl_MoveRaceToPosLeadTextS() As Label
    Private cbox_NewPosNumS() As ComboBox
    Private pnl_RaceH() As Panel
    Private lbl_RaceNumH() As Label
    Private btn_ChangeRaceH() As Button
    Private btn_CancelChangeH() As Button
    Private lbl_RaceNameH() As Label
    Private cbox_NewRaceNameH() As ComboBox
    Private btn_MoveRaceToPosH() As Button
    Private btn_CancelMoveRaceToPosH() As Button
    Private lbl_MoveRaceToPosLeadTextH() As Label
    Private cbox_NewPosNumH() As ComboBox
    Private btn_DelRaceH() As Button

    ''' <summary>
    ''' ActiveSession and ActiveHeat start at 0 until assigned.
    ''' </summary>
    Private ActiveSession As Integer
    Private ActiveHeat As Integer

    ''' <summary>
    ''' Starts True, unlike every other Boolean field and array here, which starts False.
    ''' </summary>
    Private SingleHeatWarning As Boolean = True
    Private ComboBoxExecute As Boolean

    Private tmpOrgNumRaces As Integer

    ''' <summary>
    ''' One xRT instance is created per form, while the fields initialize.
    ''' </summary>
    Private xRT As New M13.xOriginalRaces

    'Part 1 SessionView
    Private PosX As Integer
    ''' <summary>
    ''' The spacing values are fixed at construction. PosX, SessionRowIndex, XX, XXX,
    ''' IndentAddRaceButton, ButtonHeight and the length fields start at 0 until assigned.
    ''' </summary>
    Private MarginX As Integer = 10
    Private SpaceBetweenControlsX As Integer = 20
    Private SessionRowIndex As Integer

    'Part 2 RacePanel
    Private XX As Integer
    Private MarginXX As Integer = 10
    Private IndentAddRaceButton As Integer
    Private SpaceBetweenControlsXX As Integer = 20
    Private RacePanelLength As Integer = 700
    Private XXX As Integer
    Private MarginXXX As Integer = 10



    Private SpaceBetweenControlsXXX As Integer = 20
    Private LengthLabelRaceNum As Integer
    Private LengthButton1 As Integer
    Private LengthButton2 As Integer
    Private LengthButton3 As Integer
    Private LengthButton4 As Integer
    Private LengthButton5 As Integer
    Private ButtonHeight As Integer

    'Part 3
    Private PosY As Integer
    ''' <summary>
    ''' PosY, YY, YYY and SessionPanelHeightY start at 0 until assigned, while the margins and
    ''' spacings below have fixed values.
    ''' </summary>
    Private MarginY As Integer = 250
    Private SpaceBetweenControlsY As Integer = 50
    Private MarginYY As Integer = 10
    Private SpaceBetweenControlsYY As Integer = 10
    Private SpaceBetweenRacePanels As Integer = 10
    Private SpaceAboveSessionHeading As Integer = 30
    Private SpaceUnderSessionHeading As Integer = 10
    Private SpaceAboveHeatHeading As Integer = 10
    Private SpaceUnderHeatHeading As Integer = 10
    Private SessionPanelHeightY As Integer
    Private YY As Integer
    Private YYY As Integer
    Private MarginYYY As Integer = 5

    Private FontSizeRaceNum As Integer = 12
    Private FontSizeRaceName As Integer = 12
    ''' <summary>
    ''' 20 is the same point size the designer gives lbl_Heading.
    ''' </summary>
    Private FontSizeSessionHeading As Integer = 20
    Private FontSizeHeatHeading As Integer = 14
    Private FontSizeButtonText As Integer = 8

    Private PanelBackColor As Color = Color.LightGoldenrodYellow
    Private ButtonTextDeleteRace As String
    Private ButtonTextChangeRace As String
    Private ButtonTextMoveRaceToPos As String
    Private ButtonTextCancelChangeRace As String
    Private ButtonTextCancelMoveRace As String
    Private ButtonAddRaceText As String
    ''' <summary>
    ''' ControlLightLight is a system color, so it resolves from the current Windows color scheme
    ''' rather than holding a fixed value like PanelBackColor.
    ''' </summary>
    Private ButtonBackColor As Color = Color.FromKnownColor(KnownColor.ControlLightLight)
    Private btn_Session() As Button
    Private btn_Heat(,) As Button
    Private SHBPMargin As Integer = 5
    Private SHBPSesButWidth As Integer
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds TotNumSessions() + 1 widths (for example 4
    ''' sessions gives indexes 0 to 4). The bound is read once, at construction.
    ''' </summary>
    Private SHBPHeatButWidth(M3b.Comp.TotNumSessions()) As Integer
    ''' <summary>
    ''' These message strings start as Nothing until assigned.
    ''' </summary>
    Private Msg1L1 As String
    Private Msg1L2 As String
    Private Msg1L2a As String
    Private Msg1L2b As String
    Private Msg1L2c As String
    Private Msg1L3 As String
    Private Msg1L3a As String
    Private Msg1L3b As String
    Private Msg1L4 As String
    Private Msg1L5 As String


    Private FirstNotStartedSession As Integer
    Private SessionPopulated() As Boolean
    Private SessionHavePoints() As Boolean
    Private SessionAllRacesDone() As Boolean
    Private tmpReSeed As Boolean = False

    'Saved changes
    Private ThisFormHavePendingChanges As Boolean = False
    Private ThisFormHaveSavedChanges As Boolean = False
    ''' <summary>
    ''' Bound 3 gives four flags, with indexes 0 to 3.
    ''' </summary>
    Private PendingUpdatesInUnit(3) As Boolean
    ''' <summary>
    ''' Unlike PendingUpdatesInUnit, these two arrays have no bounds, so they stay Nothing until
    ''' ReDim sizes them.
    ''' </summary>
    Private PendingUpdatesInFinal() As Boolean
    Private RecalcFinal() As Boolean

    'Colors of buttons
    Private EnabledButtonForeColor As Color = Color.Black
    Private DisabledButtonForeColor As Color = Color.Gray

    ''' <summary>
    ''' These eight two-index arrays are Nothing until sized, and ReDim fills each new Boolean
    ''' element with False.
    ''' </summary>
    Private EnabledFunctionGroup1(,) As Boolean
    Private EnabledFunctionGroup2(,) As Boolean
    Private EnabledFunctionGroup3(,) As Boolean
    Private EnabledFunctionGroup4(,) As Boolean
    Private EnabledFunctionGroup5(,) As Boolean
    Private EnabledFunctionGroup6(,) As Boolean
    Private EnabledFunctionGroup7(,) As Boolean
    Private EnabledFunctionGroup8(,) As Boolean

    ''' <summary>
    ''' Bound 1 gives two entries, with indexes 0 and 1.
    ''' </summary>
    Private newSpecificText(1) As String

    ''' <summary>
    ''' Sized the same way as SHBPHeatButWidth, with indexes 0 to TotNumSessions(). It is fixed at
    ''' construction, so a session count that changes later is not covered.
    ''' </summary>
    Private SessionViewDisabled(M3b.Comp.TotNumSessions()) As Boolean
    Private DisplayView As String
    Private VScrollPos As Integer
    ''' <summary>
    ''' UserResponce starts as DialogResult.None, the zero value of the enum.
    ''' </summary>
    Private UserResponce As DialogResult
    Private MsgLine() As String

    ''' <summary>
    ''' Bound 0 gives exactly one flag, at index 0.
    ''' </summary>
    Private tmpDisFutureSaveMsgs(0) As Boolean

End Class
