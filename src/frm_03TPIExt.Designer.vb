<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_03TPIExt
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
        Me.btn_SelectAll = New System.Windows.Forms.Button()
        Me.btn_SaveClose = New System.Windows.Forms.Button()
        Me.btn_CancelClose = New System.Windows.Forms.Button()
        Me.btn_DeselectAll = New System.Windows.Forms.Button()
        Me.btn_NorwegianLayout = New System.Windows.Forms.Button()
        Me.lbl_Heading = New System.Windows.Forms.Label()
        Me.chbox_UseRiders = New System.Windows.Forms.CheckBox()
        Me.chbox_UsePonies = New System.Windows.Forms.CheckBox()
        Me.chbox_UseUnit = New System.Windows.Forms.CheckBox()
        Me.chbox_UseTrainer = New System.Windows.Forms.CheckBox()
        Me.chbox_UseParents = New System.Windows.Forms.CheckBox()
        Me.chbox_UseGrooms = New System.Windows.Forms.CheckBox()
        Me.chbox_UseAssistantReferee = New System.Windows.Forms.CheckBox()
        Me.chbox_UseArenaParty = New System.Windows.Forms.CheckBox()
        Me.chbox_UseAddInfo = New System.Windows.Forms.CheckBox()
        Me.btn_DefaultLayout = New System.Windows.Forms.Button()
        Me.gbox_PredefLayouts = New System.Windows.Forms.GroupBox()
        Me.gbox_ManualSelect = New System.Windows.Forms.GroupBox()
        Me.rtbox_UserInfo = New System.Windows.Forms.RichTextBox()
        Me.gbox_PredefLayouts.SuspendLayout()
        Me.gbox_ManualSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_SelectAll
        '
        Me.btn_SelectAll.Location = New System.Drawing.Point(617, 52)
        Me.btn_SelectAll.Name = "btn_SelectAll"
        Me.btn_SelectAll.Size = New System.Drawing.Size(143, 51)
        Me.btn_SelectAll.TabIndex = 55
        Me.btn_SelectAll.Text = "Select All"
        Me.btn_SelectAll.UseVisualStyleBackColor = True
        '
        'btn_SaveClose
        '
        Me.btn_SaveClose.Location = New System.Drawing.Point(897, 12)
        Me.btn_SaveClose.Name = "btn_SaveClose"
        Me.btn_SaveClose.Size = New System.Drawing.Size(143, 51)
        Me.btn_SaveClose.TabIndex = 56
        Me.btn_SaveClose.Text = "Save && Close"
        Me.btn_SaveClose.UseVisualStyleBackColor = True
        '
        'btn_CancelClose
        '
        Me.btn_CancelClose.Location = New System.Drawing.Point(1065, 12)
        Me.btn_CancelClose.Name = "btn_CancelClose"
        Me.btn_CancelClose.Size = New System.Drawing.Size(143, 51)
        Me.btn_CancelClose.TabIndex = 57
        Me.btn_CancelClose.Text = "Cancel && Close"
        Me.btn_CancelClose.UseVisualStyleBackColor = True
        '
        'btn_DeselectAll
        '
        Me.btn_DeselectAll.Location = New System.Drawing.Point(617, 155)
        Me.btn_DeselectAll.Name = "btn_DeselectAll"
        Me.btn_DeselectAll.Size = New System.Drawing.Size(143, 51)
        Me.btn_DeselectAll.TabIndex = 58
        Me.btn_DeselectAll.Text = "Deselect All"
        Me.btn_DeselectAll.UseVisualStyleBackColor = True
        '
        'btn_NorwegianLayout
        '
        Me.btn_NorwegianLayout.Location = New System.Drawing.Point(265, 33)
        Me.btn_NorwegianLayout.Name = "btn_NorwegianLayout"
        Me.btn_NorwegianLayout.Size = New System.Drawing.Size(143, 51)
        Me.btn_NorwegianLayout.TabIndex = 59
        Me.btn_NorwegianLayout.Text = "Norwegian Layout"
        Me.btn_NorwegianLayout.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Location = New System.Drawing.Point(46, 28)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(99, 13)
        Me.lbl_Heading.TabIndex = 60
        Me.lbl_Heading.Text = "Select Input Panels"
        '
        'chbox_UseRiders
        '
        Me.chbox_UseRiders.AutoSize = True
        Me.chbox_UseRiders.Location = New System.Drawing.Point(54, 97)
        Me.chbox_UseRiders.Name = "chbox_UseRiders"
        Me.chbox_UseRiders.Size = New System.Drawing.Size(56, 17)
        Me.chbox_UseRiders.TabIndex = 61
        Me.chbox_UseRiders.Text = "Riders"
        Me.chbox_UseRiders.UseVisualStyleBackColor = True
        '
        'chbox_UsePonies
        '
        Me.chbox_UsePonies.AutoSize = True
        Me.chbox_UsePonies.Location = New System.Drawing.Point(54, 133)
        Me.chbox_UsePonies.Name = "chbox_UsePonies"
        Me.chbox_UsePonies.Size = New System.Drawing.Size(58, 17)
        Me.chbox_UsePonies.TabIndex = 62
        Me.chbox_UsePonies.Text = "Ponies"
        Me.chbox_UsePonies.UseVisualStyleBackColor = True
        '
        'chbox_UseUnit
        '
        Me.chbox_UseUnit.AutoSize = True
        Me.chbox_UseUnit.Location = New System.Drawing.Point(54, 47)
        Me.chbox_UseUnit.Name = "chbox_UseUnit"
        Me.chbox_UseUnit.Size = New System.Drawing.Size(45, 17)
        Me.chbox_UseUnit.TabIndex = 63
        Me.chbox_UseUnit.Text = "Unit"
        Me.chbox_UseUnit.UseVisualStyleBackColor = True
        '
        'chbox_UseTrainer
        '
        Me.chbox_UseTrainer.AutoSize = True
        Me.chbox_UseTrainer.Location = New System.Drawing.Point(54, 70)
        Me.chbox_UseTrainer.Name = "chbox_UseTrainer"
        Me.chbox_UseTrainer.Size = New System.Drawing.Size(59, 17)
        Me.chbox_UseTrainer.TabIndex = 64
        Me.chbox_UseTrainer.Text = "Trainer"
        Me.chbox_UseTrainer.UseVisualStyleBackColor = True
        '
        'chbox_UseParents
        '
        Me.chbox_UseParents.AutoSize = True
        Me.chbox_UseParents.Location = New System.Drawing.Point(54, 173)
        Me.chbox_UseParents.Name = "chbox_UseParents"
        Me.chbox_UseParents.Size = New System.Drawing.Size(109, 17)
        Me.chbox_UseParents.TabIndex = 65
        Me.chbox_UseParents.Text = "Parents/Gardiens"
        Me.chbox_UseParents.UseVisualStyleBackColor = True
        '
        'chbox_UseGrooms
        '
        Me.chbox_UseGrooms.AutoSize = True
        Me.chbox_UseGrooms.Location = New System.Drawing.Point(339, 47)
        Me.chbox_UseGrooms.Name = "chbox_UseGrooms"
        Me.chbox_UseGrooms.Size = New System.Drawing.Size(123, 17)
        Me.chbox_UseGrooms.TabIndex = 66
        Me.chbox_UseGrooms.Text = "Grooms/Stable Boys"
        Me.chbox_UseGrooms.UseVisualStyleBackColor = True
        '
        'chbox_UseAssistantReferee
        '
        Me.chbox_UseAssistantReferee.AutoSize = True
        Me.chbox_UseAssistantReferee.Location = New System.Drawing.Point(342, 133)
        Me.chbox_UseAssistantReferee.Name = "chbox_UseAssistantReferee"
        Me.chbox_UseAssistantReferee.Size = New System.Drawing.Size(109, 17)
        Me.chbox_UseAssistantReferee.TabIndex = 67
        Me.chbox_UseAssistantReferee.Text = "Assistant Referee"
        Me.chbox_UseAssistantReferee.UseVisualStyleBackColor = True
        '
        'chbox_UseArenaParty
        '
        Me.chbox_UseArenaParty.AutoSize = True
        Me.chbox_UseArenaParty.Location = New System.Drawing.Point(342, 94)
        Me.chbox_UseArenaParty.Name = "chbox_UseArenaParty"
        Me.chbox_UseArenaParty.Size = New System.Drawing.Size(117, 17)
        Me.chbox_UseArenaParty.TabIndex = 68
        Me.chbox_UseArenaParty.Text = "Arena Party Person"
        Me.chbox_UseArenaParty.UseVisualStyleBackColor = True
        '
        'chbox_UseAddInfo
        '
        Me.chbox_UseAddInfo.AutoSize = True
        Me.chbox_UseAddInfo.Location = New System.Drawing.Point(342, 173)
        Me.chbox_UseAddInfo.Name = "chbox_UseAddInfo"
        Me.chbox_UseAddInfo.Size = New System.Drawing.Size(93, 17)
        Me.chbox_UseAddInfo.TabIndex = 70
        Me.chbox_UseAddInfo.Text = "Additional Info"
        Me.chbox_UseAddInfo.UseVisualStyleBackColor = True
        '
        'btn_DefaultLayout
        '
        Me.btn_DefaultLayout.Location = New System.Drawing.Point(68, 33)
        Me.btn_DefaultLayout.Name = "btn_DefaultLayout"
        Me.btn_DefaultLayout.Size = New System.Drawing.Size(143, 51)
        Me.btn_DefaultLayout.TabIndex = 71
        Me.btn_DefaultLayout.Text = "Default Layout"
        Me.btn_DefaultLayout.UseVisualStyleBackColor = True
        '
        'gbox_PredefLayouts
        '
        Me.gbox_PredefLayouts.Controls.Add(Me.btn_DefaultLayout)
        Me.gbox_PredefLayouts.Controls.Add(Me.btn_NorwegianLayout)
        Me.gbox_PredefLayouts.Location = New System.Drawing.Point(28, 512)
        Me.gbox_PredefLayouts.Name = "gbox_PredefLayouts"
        Me.gbox_PredefLayouts.Size = New System.Drawing.Size(1067, 100)
        Me.gbox_PredefLayouts.TabIndex = 72
        Me.gbox_PredefLayouts.TabStop = False
        Me.gbox_PredefLayouts.Text = "One-Click Predefined Layouts"
        '
        'gbox_ManualSelect
        '
        Me.gbox_ManualSelect.Controls.Add(Me.chbox_UsePonies)
        Me.gbox_ManualSelect.Controls.Add(Me.chbox_UseParents)
        Me.gbox_ManualSelect.Controls.Add(Me.chbox_UseArenaParty)
        Me.gbox_ManualSelect.Controls.Add(Me.btn_DeselectAll)
        Me.gbox_ManualSelect.Controls.Add(Me.chbox_UseGrooms)
        Me.gbox_ManualSelect.Controls.Add(Me.chbox_UseAddInfo)
        Me.gbox_ManualSelect.Controls.Add(Me.chbox_UseTrainer)
        Me.gbox_ManualSelect.Controls.Add(Me.btn_SelectAll)
        Me.gbox_ManualSelect.Controls.Add(Me.chbox_UseAssistantReferee)
        Me.gbox_ManualSelect.Controls.Add(Me.chbox_UseUnit)
        Me.gbox_ManualSelect.Controls.Add(Me.chbox_UseRiders)
        Me.gbox_ManualSelect.Location = New System.Drawing.Point(39, 236)
        Me.gbox_ManualSelect.Name = "gbox_ManualSelect"
        Me.gbox_ManualSelect.Size = New System.Drawing.Size(1097, 262)
        Me.gbox_ManualSelect.TabIndex = 73
        Me.gbox_ManualSelect.TabStop = False
        Me.gbox_ManualSelect.Text = "Include the Following"
        '
        'rtbox_UserInfo
        '
        Me.rtbox_UserInfo.Location = New System.Drawing.Point(52, 87)
        Me.rtbox_UserInfo.Name = "rtbox_UserInfo"
        Me.rtbox_UserInfo.Size = New System.Drawing.Size(1121, 132)
        Me.rtbox_UserInfo.TabIndex = 74
        Me.rtbox_UserInfo.Text = ""
        '
        'frm_03TPIExt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1220, 635)
        Me.Controls.Add(Me.rtbox_UserInfo)
        Me.Controls.Add(Me.gbox_ManualSelect)
        Me.Controls.Add(Me.gbox_PredefLayouts)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.btn_CancelClose)
        Me.Controls.Add(Me.btn_SaveClose)
        Me.Name = "frm_03TPIExt"
        Me.Text = "Extended Input Fields"
        Me.gbox_PredefLayouts.ResumeLayout(False)
        Me.gbox_ManualSelect.ResumeLayout(False)
        Me.gbox_ManualSelect.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_SelectAll As System.Windows.Forms.Button
    Friend WithEvents btn_SaveClose As System.Windows.Forms.Button
    Friend WithEvents btn_CancelClose As System.Windows.Forms.Button
    Friend WithEvents btn_DeselectAll As System.Windows.Forms.Button
    Friend WithEvents btn_NorwegianLayout As System.Windows.Forms.Button
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents chbox_UseRiders As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_UsePonies As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_UseUnit As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_UseTrainer As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_UseParents As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_UseGrooms As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_UseAssistantReferee As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_UseArenaParty As System.Windows.Forms.CheckBox
    Friend WithEvents chbox_UseAddInfo As System.Windows.Forms.CheckBox
    Friend WithEvents btn_DefaultLayout As System.Windows.Forms.Button
    Friend WithEvents gbox_PredefLayouts As System.Windows.Forms.GroupBox
    Friend WithEvents gbox_ManualSelect As System.Windows.Forms.GroupBox
    Friend WithEvents rtbox_UserInfo As System.Windows.Forms.RichTextBox
End Class
