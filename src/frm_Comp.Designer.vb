<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Comp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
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
        Me.lbl_Heading = New System.Windows.Forms.Label
        Me.gbox_CompKeyInfo = New System.Windows.Forms.GroupBox
        Me.lbl_CompName = New System.Windows.Forms.Label
        Me.tbox_CompName = New System.Windows.Forms.TextBox
        Me.lbl_CompPlace = New System.Windows.Forms.Label
        Me.tbox_CompPlace = New System.Windows.Forms.TextBox
        Me.chbox_OneDayComp = New System.Windows.Forms.CheckBox
        Me.chbox_UseMultiLanguagePrints = New System.Windows.Forms.CheckBox
        Me.lbl_StartDate = New System.Windows.Forms.Label
        Me.dtp_StartDate = New System.Windows.Forms.DateTimePicker
        Me.lbl_EndDate = New System.Windows.Forms.Label
        Me.dtp_EndDate = New System.Windows.Forms.DateTimePicker
        Me.lbl_CompDate = New System.Windows.Forms.Label
        Me.tbox_CompDate = New System.Windows.Forms.TextBox
        Me.gbox_TypeOfCompetition = New System.Windows.Forms.GroupBox
        Me.rbtn_Individual = New System.Windows.Forms.RadioButton
        Me.rbtn_Pair = New System.Windows.Forms.RadioButton
        Me.rbtn_Team = New System.Windows.Forms.RadioButton
        Me.gbox_NumSessions = New System.Windows.Forms.GroupBox
        Me.rbtn_1sessions = New System.Windows.Forms.RadioButton
        Me.rbtn_2sessions = New System.Windows.Forms.RadioButton
        Me.rbtn_3sessions = New System.Windows.Forms.RadioButton
        Me.rbtn_4sessions = New System.Windows.Forms.RadioButton
        Me.gbox_SemiFinals = New System.Windows.Forms.GroupBox
        Me.rbtn_0semifinals = New System.Windows.Forms.RadioButton
        Me.rbtn_1semifinals = New System.Windows.Forms.RadioButton
        Me.gbox_NumFinals = New System.Windows.Forms.GroupBox
        Me.rbtn_0finals = New System.Windows.Forms.RadioButton
        Me.rbtn_1finals = New System.Windows.Forms.RadioButton
        Me.rbtn_2finals = New System.Windows.Forms.RadioButton
        Me.btn_Save = New System.Windows.Forms.Button
        Me.btn_Close = New System.Windows.Forms.Button
        Me.gbox_CompKeyInfo.SuspendLayout()
        Me.gbox_TypeOfCompetition.SuspendLayout()
        Me.gbox_NumSessions.SuspendLayout()
        Me.gbox_SemiFinals.SuspendLayout()
        Me.gbox_NumFinals.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 20)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(150, 29)
        Me.lbl_Heading.TabIndex = 0
        Me.lbl_Heading.Text = "Competition"
        '
        'gbox_CompKeyInfo
        '
        Me.gbox_CompKeyInfo.Controls.Add(Me.tbox_CompDate)
        Me.gbox_CompKeyInfo.Controls.Add(Me.lbl_CompDate)
        Me.gbox_CompKeyInfo.Controls.Add(Me.dtp_EndDate)
        Me.gbox_CompKeyInfo.Controls.Add(Me.lbl_EndDate)
        Me.gbox_CompKeyInfo.Controls.Add(Me.dtp_StartDate)
        Me.gbox_CompKeyInfo.Controls.Add(Me.lbl_StartDate)
        Me.gbox_CompKeyInfo.Controls.Add(Me.chbox_UseMultiLanguagePrints)
        Me.gbox_CompKeyInfo.Controls.Add(Me.chbox_OneDayComp)
        Me.gbox_CompKeyInfo.Controls.Add(Me.tbox_CompPlace)
        Me.gbox_CompKeyInfo.Controls.Add(Me.lbl_CompPlace)
        Me.gbox_CompKeyInfo.Controls.Add(Me.tbox_CompName)
        Me.gbox_CompKeyInfo.Controls.Add(Me.lbl_CompName)
        Me.gbox_CompKeyInfo.Location = New System.Drawing.Point(25, 70)
        Me.gbox_CompKeyInfo.Name = "gbox_CompKeyInfo"
        Me.gbox_CompKeyInfo.Size = New System.Drawing.Size(560, 230)
        Me.gbox_CompKeyInfo.TabIndex = 1
        Me.gbox_CompKeyInfo.TabStop = False
        Me.gbox_CompKeyInfo.Text = "Competition"
        '
        'lbl_CompName
        '
        Me.lbl_CompName.AutoSize = True
        Me.lbl_CompName.Location = New System.Drawing.Point(15, 30)
        Me.lbl_CompName.Name = "lbl_CompName"
        Me.lbl_CompName.Size = New System.Drawing.Size(120, 13)
        Me.lbl_CompName.TabIndex = 0
        Me.lbl_CompName.Text = "Name"
        '
        'tbox_CompName
        '
        Me.tbox_CompName.Location = New System.Drawing.Point(150, 27)
        Me.tbox_CompName.Name = "tbox_CompName"
        Me.tbox_CompName.Size = New System.Drawing.Size(390, 20)
        Me.tbox_CompName.TabIndex = 1
        '
        'lbl_CompPlace
        '
        Me.lbl_CompPlace.AutoSize = True
        Me.lbl_CompPlace.Location = New System.Drawing.Point(15, 65)
        Me.lbl_CompPlace.Name = "lbl_CompPlace"
        Me.lbl_CompPlace.Size = New System.Drawing.Size(120, 13)
        Me.lbl_CompPlace.TabIndex = 2
        Me.lbl_CompPlace.Text = "Location"
        '
        'tbox_CompPlace
        '
        Me.tbox_CompPlace.Location = New System.Drawing.Point(150, 62)
        Me.tbox_CompPlace.Name = "tbox_CompPlace"
        Me.tbox_CompPlace.Size = New System.Drawing.Size(390, 20)
        Me.tbox_CompPlace.TabIndex = 3
        '
        'chbox_OneDayComp
        '
        Me.chbox_OneDayComp.AutoSize = True
        Me.chbox_OneDayComp.Location = New System.Drawing.Point(150, 97)
        Me.chbox_OneDayComp.Name = "chbox_OneDayComp"
        Me.chbox_OneDayComp.Size = New System.Drawing.Size(200, 17)
        Me.chbox_OneDayComp.TabIndex = 4
        Me.chbox_OneDayComp.Text = "One day Competition"
        Me.chbox_OneDayComp.UseVisualStyleBackColor = True
        '
        'chbox_UseMultiLanguagePrints
        '
        Me.chbox_UseMultiLanguagePrints.AutoSize = True
        Me.chbox_UseMultiLanguagePrints.Location = New System.Drawing.Point(370, 97)
        Me.chbox_UseMultiLanguagePrints.Name = "chbox_UseMultiLanguagePrints"
        Me.chbox_UseMultiLanguagePrints.Size = New System.Drawing.Size(170, 17)
        Me.chbox_UseMultiLanguagePrints.TabIndex = 11
        Me.chbox_UseMultiLanguagePrints.Text = "Use Multilanguage Printouts"
        Me.chbox_UseMultiLanguagePrints.UseVisualStyleBackColor = True
        '
        'lbl_StartDate
        '
        Me.lbl_StartDate.AutoSize = True
        Me.lbl_StartDate.Location = New System.Drawing.Point(15, 130)
        Me.lbl_StartDate.Name = "lbl_StartDate"
        Me.lbl_StartDate.Size = New System.Drawing.Size(120, 13)
        Me.lbl_StartDate.TabIndex = 5
        Me.lbl_StartDate.Text = "Start date:"
        '
        'dtp_StartDate
        '
        Me.dtp_StartDate.Format = System.Windows.Forms.DateTimePickerFormat.Long
        Me.dtp_StartDate.Location = New System.Drawing.Point(150, 127)
        Me.dtp_StartDate.Name = "dtp_StartDate"
        Me.dtp_StartDate.Size = New System.Drawing.Size(200, 20)
        Me.dtp_StartDate.TabIndex = 6
        '
        'lbl_EndDate
        '
        Me.lbl_EndDate.AutoSize = True
        Me.lbl_EndDate.Location = New System.Drawing.Point(15, 165)
        Me.lbl_EndDate.Name = "lbl_EndDate"
        Me.lbl_EndDate.Size = New System.Drawing.Size(120, 13)
        Me.lbl_EndDate.TabIndex = 7
        Me.lbl_EndDate.Text = "End date:"
        '
        'dtp_EndDate
        '
        Me.dtp_EndDate.Format = System.Windows.Forms.DateTimePickerFormat.Long
        Me.dtp_EndDate.Location = New System.Drawing.Point(150, 162)
        Me.dtp_EndDate.Name = "dtp_EndDate"
        Me.dtp_EndDate.Size = New System.Drawing.Size(200, 20)
        Me.dtp_EndDate.TabIndex = 8
        '
        'lbl_CompDate
        '
        Me.lbl_CompDate.AutoSize = True
        Me.lbl_CompDate.Location = New System.Drawing.Point(15, 200)
        Me.lbl_CompDate.Name = "lbl_CompDate"
        Me.lbl_CompDate.Size = New System.Drawing.Size(120, 13)
        Me.lbl_CompDate.TabIndex = 9
        Me.lbl_CompDate.Text = "Date / Weekend"
        '
        'tbox_CompDate
        '
        Me.tbox_CompDate.Location = New System.Drawing.Point(150, 197)
        Me.tbox_CompDate.Name = "tbox_CompDate"
        Me.tbox_CompDate.Size = New System.Drawing.Size(390, 20)
        Me.tbox_CompDate.TabIndex = 10
        '
        'gbox_TypeOfCompetition
        '
        Me.gbox_TypeOfCompetition.Controls.Add(Me.rbtn_Team)
        Me.gbox_TypeOfCompetition.Controls.Add(Me.rbtn_Pair)
        Me.gbox_TypeOfCompetition.Controls.Add(Me.rbtn_Individual)
        Me.gbox_TypeOfCompetition.Location = New System.Drawing.Point(25, 320)
        Me.gbox_TypeOfCompetition.Name = "gbox_TypeOfCompetition"
        Me.gbox_TypeOfCompetition.Size = New System.Drawing.Size(170, 130)
        Me.gbox_TypeOfCompetition.TabIndex = 2
        Me.gbox_TypeOfCompetition.TabStop = False
        Me.gbox_TypeOfCompetition.Text = "Type of Competition"
        '
        'rbtn_Individual
        '
        Me.rbtn_Individual.AutoSize = True
        Me.rbtn_Individual.Location = New System.Drawing.Point(15, 30)
        Me.rbtn_Individual.Name = "rbtn_Individual"
        Me.rbtn_Individual.Size = New System.Drawing.Size(140, 17)
        Me.rbtn_Individual.TabIndex = 0
        Me.rbtn_Individual.Text = "Individual"
        Me.rbtn_Individual.UseVisualStyleBackColor = True
        '
        'rbtn_Pair
        '
        Me.rbtn_Pair.AutoSize = True
        Me.rbtn_Pair.Location = New System.Drawing.Point(15, 60)
        Me.rbtn_Pair.Name = "rbtn_Pair"
        Me.rbtn_Pair.Size = New System.Drawing.Size(140, 17)
        Me.rbtn_Pair.TabIndex = 1
        Me.rbtn_Pair.Text = "Pair"
        Me.rbtn_Pair.UseVisualStyleBackColor = True
        '
        'rbtn_Team
        '
        Me.rbtn_Team.AutoSize = True
        Me.rbtn_Team.Location = New System.Drawing.Point(15, 90)
        Me.rbtn_Team.Name = "rbtn_Team"
        Me.rbtn_Team.Size = New System.Drawing.Size(140, 17)
        Me.rbtn_Team.TabIndex = 2
        Me.rbtn_Team.Text = "Team"
        Me.rbtn_Team.UseVisualStyleBackColor = True
        '
        'gbox_NumSessions
        '
        Me.gbox_NumSessions.Controls.Add(Me.rbtn_4sessions)
        Me.gbox_NumSessions.Controls.Add(Me.rbtn_3sessions)
        Me.gbox_NumSessions.Controls.Add(Me.rbtn_2sessions)
        Me.gbox_NumSessions.Controls.Add(Me.rbtn_1sessions)
        Me.gbox_NumSessions.Location = New System.Drawing.Point(215, 320)
        Me.gbox_NumSessions.Name = "gbox_NumSessions"
        Me.gbox_NumSessions.Size = New System.Drawing.Size(170, 160)
        Me.gbox_NumSessions.TabIndex = 3
        Me.gbox_NumSessions.TabStop = False
        Me.gbox_NumSessions.Text = "No of Sessions"
        '
        'rbtn_1sessions
        '
        Me.rbtn_1sessions.AutoSize = True
        Me.rbtn_1sessions.Location = New System.Drawing.Point(15, 30)
        Me.rbtn_1sessions.Name = "rbtn_1sessions"
        Me.rbtn_1sessions.Size = New System.Drawing.Size(140, 17)
        Me.rbtn_1sessions.TabIndex = 0
        Me.rbtn_1sessions.Text = "1 session"
        Me.rbtn_1sessions.UseVisualStyleBackColor = True
        '
        'rbtn_2sessions
        '
        Me.rbtn_2sessions.AutoSize = True
        Me.rbtn_2sessions.Location = New System.Drawing.Point(15, 60)
        Me.rbtn_2sessions.Name = "rbtn_2sessions"
        Me.rbtn_2sessions.Size = New System.Drawing.Size(140, 17)
        Me.rbtn_2sessions.TabIndex = 1
        Me.rbtn_2sessions.Text = "2 sessions"
        Me.rbtn_2sessions.UseVisualStyleBackColor = True
        '
        'rbtn_3sessions
        '
        Me.rbtn_3sessions.AutoSize = True
        Me.rbtn_3sessions.Location = New System.Drawing.Point(15, 90)
        Me.rbtn_3sessions.Name = "rbtn_3sessions"
        Me.rbtn_3sessions.Size = New System.Drawing.Size(140, 17)
        Me.rbtn_3sessions.TabIndex = 2
        Me.rbtn_3sessions.Text = "3 sessions"
        Me.rbtn_3sessions.UseVisualStyleBackColor = True
        '
        'rbtn_4sessions
        '
        Me.rbtn_4sessions.AutoSize = True
        Me.rbtn_4sessions.Location = New System.Drawing.Point(15, 120)
        Me.rbtn_4sessions.Name = "rbtn_4sessions"
        Me.rbtn_4sessions.Size = New System.Drawing.Size(140, 17)
        Me.rbtn_4sessions.TabIndex = 3
        Me.rbtn_4sessions.Text = "4 sessions"
        Me.rbtn_4sessions.UseVisualStyleBackColor = True
        '
        'gbox_SemiFinals
        '
        Me.gbox_SemiFinals.Controls.Add(Me.rbtn_1semifinals)
        Me.gbox_SemiFinals.Controls.Add(Me.rbtn_0semifinals)
        Me.gbox_SemiFinals.Location = New System.Drawing.Point(405, 320)
        Me.gbox_SemiFinals.Name = "gbox_SemiFinals"
        Me.gbox_SemiFinals.Size = New System.Drawing.Size(120, 100)
        Me.gbox_SemiFinals.TabIndex = 4
        Me.gbox_SemiFinals.TabStop = False
        Me.gbox_SemiFinals.Text = "Semi-Finals"
        '
        'rbtn_0semifinals
        '
        Me.rbtn_0semifinals.AutoSize = True
        Me.rbtn_0semifinals.Location = New System.Drawing.Point(15, 30)
        Me.rbtn_0semifinals.Name = "rbtn_0semifinals"
        Me.rbtn_0semifinals.Size = New System.Drawing.Size(90, 17)
        Me.rbtn_0semifinals.TabIndex = 0
        Me.rbtn_0semifinals.Text = "No"
        Me.rbtn_0semifinals.UseVisualStyleBackColor = True
        '
        'rbtn_1semifinals
        '
        Me.rbtn_1semifinals.AutoSize = True
        Me.rbtn_1semifinals.Location = New System.Drawing.Point(15, 60)
        Me.rbtn_1semifinals.Name = "rbtn_1semifinals"
        Me.rbtn_1semifinals.Size = New System.Drawing.Size(90, 17)
        Me.rbtn_1semifinals.TabIndex = 1
        Me.rbtn_1semifinals.Text = "Yes"
        Me.rbtn_1semifinals.UseVisualStyleBackColor = True
        '
        'gbox_NumFinals
        '
        Me.gbox_NumFinals.Controls.Add(Me.rbtn_2finals)
        Me.gbox_NumFinals.Controls.Add(Me.rbtn_1finals)
        Me.gbox_NumFinals.Controls.Add(Me.rbtn_0finals)
        Me.gbox_NumFinals.Location = New System.Drawing.Point(545, 320)
        Me.gbox_NumFinals.Name = "gbox_NumFinals"
        Me.gbox_NumFinals.Size = New System.Drawing.Size(140, 130)
        Me.gbox_NumFinals.TabIndex = 5
        Me.gbox_NumFinals.TabStop = False
        Me.gbox_NumFinals.Text = "Type of Finals"
        '
        'rbtn_0finals
        '
        Me.rbtn_0finals.AutoSize = True
        Me.rbtn_0finals.Location = New System.Drawing.Point(15, 30)
        Me.rbtn_0finals.Name = "rbtn_0finals"
        Me.rbtn_0finals.Size = New System.Drawing.Size(110, 17)
        Me.rbtn_0finals.TabIndex = 0
        Me.rbtn_0finals.Text = "None"
        Me.rbtn_0finals.UseVisualStyleBackColor = True
        '
        'rbtn_1finals
        '
        Me.rbtn_1finals.AutoSize = True
        Me.rbtn_1finals.Location = New System.Drawing.Point(15, 60)
        Me.rbtn_1finals.Name = "rbtn_1finals"
        Me.rbtn_1finals.Size = New System.Drawing.Size(110, 17)
        Me.rbtn_1finals.TabIndex = 1
        Me.rbtn_1finals.Text = "One"
        Me.rbtn_1finals.UseVisualStyleBackColor = True
        '
        'rbtn_2finals
        '
        Me.rbtn_2finals.AutoSize = True
        Me.rbtn_2finals.Location = New System.Drawing.Point(15, 90)
        Me.rbtn_2finals.Name = "rbtn_2finals"
        Me.rbtn_2finals.Size = New System.Drawing.Size(110, 17)
        Me.rbtn_2finals.TabIndex = 2
        Me.rbtn_2finals.Text = "Double"
        Me.rbtn_2finals.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(25, 500)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(87, 32)
        Me.btn_Save.TabIndex = 6
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(125, 500)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(87, 32)
        Me.btn_Close.TabIndex = 7
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        Me.btn_Close.Visible = False
        '
        'frm_Comp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.gbox_NumFinals)
        Me.Controls.Add(Me.gbox_SemiFinals)
        Me.Controls.Add(Me.gbox_NumSessions)
        Me.Controls.Add(Me.gbox_TypeOfCompetition)
        Me.Controls.Add(Me.gbox_CompKeyInfo)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Name = "frm_Comp"
        Me.Text = "Competition"
        Me.gbox_CompKeyInfo.ResumeLayout(False)
        Me.gbox_CompKeyInfo.PerformLayout()
        Me.gbox_TypeOfCompetition.ResumeLayout(False)
        Me.gbox_TypeOfCompetition.PerformLayout()
        Me.gbox_NumSessions.ResumeLayout(False)
        Me.gbox_NumSessions.PerformLayout()
        Me.gbox_SemiFinals.ResumeLayout(False)
        Me.gbox_SemiFinals.PerformLayout()
        Me.gbox_NumFinals.ResumeLayout(False)
        Me.gbox_NumFinals.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents gbox_CompKeyInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents tbox_CompName As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CompPlace As System.Windows.Forms.Label
    Friend WithEvents tbox_CompPlace As System.Windows.Forms.TextBox
    Friend WithEvents chbox_OneDayComp As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_UseMultiLanguagePrints As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_StartDate As System.Windows.Forms.Label
    Friend WithEvents dtp_StartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl_EndDate As System.Windows.Forms.Label
    Friend WithEvents dtp_EndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl_CompDate As System.Windows.Forms.Label
    Friend WithEvents tbox_CompDate As System.Windows.Forms.TextBox
    Friend WithEvents gbox_TypeOfCompetition As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_Individual As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Pair As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Team As System.Windows.Forms.RadioButton
    Friend WithEvents gbox_NumSessions As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_1sessions As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_2sessions As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_3sessions As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_4sessions As System.Windows.Forms.RadioButton
    Friend WithEvents gbox_SemiFinals As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_0semifinals As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_1semifinals As System.Windows.Forms.RadioButton
    Friend WithEvents gbox_NumFinals As System.Windows.Forms.GroupBox
    Friend WithEvents rbtn_0finals As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_1finals As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_2finals As System.Windows.Forms.RadioButton
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Close As System.Windows.Forms.Button
End Class
