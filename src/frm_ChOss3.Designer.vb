<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ChOss3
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ChOss3))
        Me.rtbox_Info = New System.Windows.Forms.RichTextBox
        Me.lbl_Heading = New System.Windows.Forms.Label
        Me.btn_Close = New System.Windows.Forms.Button
        Me.btn_Save = New System.Windows.Forms.Button
        Me.pnl_SHBP = New System.Windows.Forms.Panel
        Me.pnl_Heat = New System.Windows.Forms.Panel
        Me.lbl_Session = New System.Windows.Forms.Label
        Me.lbl_Heat = New System.Windows.Forms.Label
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.btn_SaveClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'rtbox_Info
        '
        Me.rtbox_Info.Location = New System.Drawing.Point(22, 66)
        Me.rtbox_Info.Name = "rtbox_Info"
        Me.rtbox_Info.Size = New System.Drawing.Size(721, 157)
        Me.rtbox_Info.TabIndex = 60
        Me.rtbox_Info.Text = resources.GetString("rtbox_Info.Text")
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(20, 20)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(638, 31)
        Me.lbl_Heading.TabIndex = 59
        Me.lbl_Heading.Text = "Changing Race Points in closed Races or Heats"
        '
        'btn_Close
        '
        Me.btn_Close.Location = New System.Drawing.Point(769, 99)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(118, 25)
        Me.btn_Close.TabIndex = 57
        Me.btn_Close.Text = "Close"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(769, 63)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(118, 25)
        Me.btn_Save.TabIndex = 56
        Me.btn_Save.Text = "Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'pnl_SHBP
        '
        Me.pnl_SHBP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_SHBP.Location = New System.Drawing.Point(22, 229)
        Me.pnl_SHBP.Name = "pnl_SHBP"
        Me.pnl_SHBP.Size = New System.Drawing.Size(1039, 57)
        Me.pnl_SHBP.TabIndex = 64
        '
        'pnl_Heat
        '
        Me.pnl_Heat.AutoScroll = True
        Me.pnl_Heat.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.pnl_Heat.Location = New System.Drawing.Point(229, 357)
        Me.pnl_Heat.Name = "pnl_Heat"
        Me.pnl_Heat.Size = New System.Drawing.Size(185, 64)
        Me.pnl_Heat.TabIndex = 65
        '
        'lbl_Session
        '
        Me.lbl_Session.AutoSize = True
        Me.lbl_Session.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Session.Location = New System.Drawing.Point(766, 144)
        Me.lbl_Session.Name = "lbl_Session"
        Me.lbl_Session.Size = New System.Drawing.Size(73, 20)
        Me.lbl_Session.TabIndex = 66
        Me.lbl_Session.Text = "Session"
        '
        'lbl_Heat
        '
        Me.lbl_Heat.AutoSize = True
        Me.lbl_Heat.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heat.Location = New System.Drawing.Point(766, 184)
        Me.lbl_Heat.Name = "lbl_Heat"
        Me.lbl_Heat.Size = New System.Drawing.Size(48, 20)
        Me.lbl_Heat.TabIndex = 67
        Me.lbl_Heat.Text = "Heat"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(955, 99)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(118, 25)
        Me.btn_Cancel.TabIndex = 69
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        Me.btn_Cancel.Visible = False
        '
        'btn_SaveClose
        '
        Me.btn_SaveClose.Location = New System.Drawing.Point(955, 63)
        Me.btn_SaveClose.Name = "btn_SaveClose"
        Me.btn_SaveClose.Size = New System.Drawing.Size(118, 25)
        Me.btn_SaveClose.TabIndex = 68
        Me.btn_SaveClose.Text = "Save && Close"
        Me.btn_SaveClose.UseVisualStyleBackColor = True
        Me.btn_SaveClose.Visible = False
        '
        'frm_ChOss3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 20)
        Me.ClientSize = New System.Drawing.Size(1073, 555)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_SaveClose)
        Me.Controls.Add(Me.lbl_Heat)
        Me.Controls.Add(Me.lbl_Session)
        Me.Controls.Add(Me.pnl_Heat)
        Me.Controls.Add(Me.pnl_SHBP)
        Me.Controls.Add(Me.rtbox_Info)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.btn_Close)
        Me.Controls.Add(Me.btn_Save)
        Me.Name = "frm_ChOss3"
        Me.Text = "frm_ChOss3"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtbox_Info As System.Windows.Forms.RichTextBox
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents pnl_SHBP As System.Windows.Forms.Panel
    Friend WithEvents pnl_Heat As System.Windows.Forms.Panel
    Friend WithEvents lbl_Session As System.Windows.Forms.Label
    Friend WithEvents lbl_Heat As System.Windows.Forms.Label
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_SaveClose As System.Windows.Forms.Button
End Class
