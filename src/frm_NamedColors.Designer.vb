<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_NamedColors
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
        Me.pnl_Colors = New System.Windows.Forms.Panel
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.lbl_Heading = New System.Windows.Forms.Label
        Me.rtbox_UserInfo = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'pnl_Colors
        '
        Me.pnl_Colors.AutoScroll = True
        Me.pnl_Colors.AutoScrollMargin = New System.Drawing.Size(10, 10)
        Me.pnl_Colors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Colors.Location = New System.Drawing.Point(60, 173)
        Me.pnl_Colors.Name = "pnl_Colors"
        Me.pnl_Colors.Size = New System.Drawing.Size(860, 462)
        Me.pnl_Colors.TabIndex = 3
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(1013, 19)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(87, 32)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_Heading
        '
        Me.lbl_Heading.AutoSize = True
        Me.lbl_Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Heading.Location = New System.Drawing.Point(56, 21)
        Me.lbl_Heading.Name = "lbl_Heading"
        Me.lbl_Heading.Size = New System.Drawing.Size(240, 24)
        Me.lbl_Heading.TabIndex = 17
        Me.lbl_Heading.Text = "Choose a Named Colour"
        '
        'rtbox_UserInfo
        '
        Me.rtbox_UserInfo.Location = New System.Drawing.Point(60, 48)
        Me.rtbox_UserInfo.Name = "rtbox_UserInfo"
        Me.rtbox_UserInfo.Size = New System.Drawing.Size(917, 83)
        Me.rtbox_UserInfo.TabIndex = 18
        Me.rtbox_UserInfo.Text = ""
        '
        'frm_NamedColors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1136, 705)
        Me.ControlBox = False
        Me.Controls.Add(Me.rtbox_UserInfo)
        Me.Controls.Add(Me.lbl_Heading)
        Me.Controls.Add(Me.pnl_Colors)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Name = "frm_NamedColors"
        Me.Text = "Named Colours"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnl_Colors As System.Windows.Forms.Panel
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_Heading As System.Windows.Forms.Label
    Friend WithEvents rtbox_UserInfo As System.Windows.Forms.RichTextBox
End Class
